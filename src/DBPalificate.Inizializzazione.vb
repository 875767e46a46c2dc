Option Strict Off
Option Explicit On
Imports OmniaIS.Geo

Partial Friend Class DBPalificate

    ''' <summary>
    ''' Every ReDim here allocates a new array filled with the default value of its element type,
    ''' replacing any earlier content. Visual Basic bounds are inclusive, so ReDim a(n) gives n + 1
    ''' slots, indexed 0 to n.
    ''' </summary>
    Public Sub New()
        ' The bound 300 gives 301 mesh point slots, 0 to 300; pm2_nro counts how many of them,
        ' starting from 0, are in use. The clearing loop in db3_db_azzera_punti_maglia uses the
        ' same 300 and must change with it.
        ReDim pm2_xpm(300)
        ReDim pm2_ypm(300)      'Coordinate (m)
        ReDim pm2_tpa(300)
        ReDim pm2_ipa(300)      'Indice su archivio teste pali
        ReDim pm2_beta(300)
        ReDim pm2_teta(300)     'Coefficenti di rigidezza vincolo palo
        ReDim pm2_vtpa(300)
        ReDim pm2_ist(300)      'Indice su archivio stratigrafie
        ReDim pm2_isqb(300, 20)
        ReDim pm2_isqs(300, 20)
        ReDim pm2_isra(300, 20)
        ReDim pm2_istr(300, 20)
        ReDim pm2_isks(300, 20)
        ReDim pm2_nspt(300)     'Numero di prove SPT assegnate
        ' The second bound caps how many SPT tests one point can hold at 101; pm2_nspt tells how
        ' many are in use. pm2_icpt and pm2_ncpt follow the same rule for CPT.
        ReDim pm2_ispt(300, 100)
        ReDim pm2_ncpt(300)
        ReDim pm2_icpt(300, 100)
        ReDim pm2_nome(300)     'Nome del punto di indagine
        ReDim pm2_nodo3d(300)
        ReDim pm2_ig_dx(300)    'Input globale spostamenti ascisse elevate
        ReDim pm2_ig_dy(300)    'Input globale spostamenti ordinate elevate 
        'Arrey che memorizzano i dati delle teste palo
        ReDim tc2_desc(10)
        ReDim tc2_lun(10)
        ReDim tc2_db0(10)
        ReDim tc2_db1(10)
        ReDim tc2_tip(10)
        ReDim tc2_cls(10)
        ReDim tc2_bar(10)
        ReDim tc2_al_nc(10)
        ReDim tc2_al_cf(10)
        ReDim tc2_al_frt(10)
        ReDim tc2_al_frnd(10)
        ReDim tc2_al_frcm(10)
        ReDim tc2_al_nf(10, 10)
        ReDim tc2_al_fi(10, 10)
        ReDim tc2_al_z0(10, 10)
        ReDim tc2_al_z1(10, 10)
        ReDim tc2_at_nc(10)
        ReDim tc2_at_ts(10)
        ReDim tc2_at_lpnd(10)
        ReDim tc2_at_lpcm(10)
        ReDim tc2_at_ps(10, 10)
        ReDim tc2_at_fi(10, 10)
        ReDim tc2_at_z0(10, 10)
        ReDim tc2_at_z1(10, 10)
        ReDim tm2_desc(10)
        ReDim tm2_lun(10)
        ReDim tm2_lta(10)
        ReDim tm2_din(10)
        ReDim tm2_des(10)
        ReDim tm2_dpr(10)
        ReDim tm2_acc(10)
        ReDim tm2_cls(10)
        ReDim tm2_taf(10)
        ReDim tm2_prmi(10)     'Pressione di prova minima
        ReDim tm2_prme(10)
        ReDim tm2_ntri(10)
        ReDim tm2_trih(10, 10)
        ReDim tm2_trit(10, 10)
        ReDim tm2_tinr(10)
        ReDim tv2_desc(10)
        ReDim tv2_lta(10)
        ReDim tv2_pth(10)
        ReDim tv2_ptl(10)
        ReDim tv2_pts(10)
        ReDim tv2_connro(10)
        ReDim tv2_conh(10, 20)
        ReDim tv2_condi(10, 20)
        ReDim tv2_conde(10, 20)
        ReDim tv2_conds(10, 20)
        ReDim tv2_conps(10, 20)
        ReDim tv2_conssi(10, 20)
        ReDim tv2_consse(10, 20)
        ReDim tv2_conacc(10, 20)
        ReDim tv2_conacs(10, 20)
        ReDim tv2_rcs(10)
        ReDim tv2_cls(10)
        ReDim tg2_desc(10)
        ReDim tg2_connro(10)
        ReDim tg2_conh(10, 10)
        ReDim tg2_cons0(10, 10)
        ReDim tg2_cons1(10, 10)
        ReDim tg2_tip(10)
        ReDim tg2_conms(10, 10)
        ReDim tg2_cls(10, 10)
        ReDim tg2_bar(10, 10)
        ReDim tg2_acc(10, 10)
        ReDim tg2_al_frt(10, 10)
        ReDim tg2_al_frnd(10, 10)
        ReDim tg2_al_frcm(10, 10)
        ReDim tg2_al_fpnd(10, 10)
        ReDim tg2_al_fpcm(10, 10)
        ReDim tg2_al_cf(10, 10)
        ReDim tg2_at_ts(10, 10)
        ReDim tg2_at_lpnd(10, 10)
        ReDim tg2_at_lpcm(10, 10)
        ReDim tg2_at_ps(10, 10)
        ReDim tg2_at_fi(10, 10)
        'Arrey che memorrizzano tutti i dati relativi alle sezioni:
        ReDim se2_tipo(31)
        ReDim se2_desc(31)      'Descrizione
        ReDim se2_ncon(31)      'Numero di contorni
        ' The bound 5 allows 6 contours per section, 0 to 5. The vertex arrays below add a third
        ' bound of 100, so each contour holds at most 101 vertices.
        ReDim se2_tcon(31, 5)   'Tipo di contorno
        ReDim se2_nver(31, 5)   'Numero di vertici
        ReDim se2_zver(31, 5, 100)    'Coordinate vertici cls
        ReDim se2_yver(31, 5, 100)
        ReDim se2_rver(31, 5, 100)      'Circonferenze
        ReDim se2_bwz(31)      'Larghezza wire frame (m)
        ReDim se2_bwy(31)
        ReDim se2_nrofer(31)      'Numero di gruppi di armature longitudinali
        ReDim se2_Zfer(31, 40)
        ReDim se2_Yfer(31, 40)
        ReDim se2_Dfer(31, 40)
        'Variabili che memorizzano i dati dell'entità oscura 
        'Coordinate dei vertici (m)
        ReDim eo2_xver(200)
        ReDim eo2_yver(200)
        'Parametri gruppi di perforazione
        ReDim eo2_xpas(50)
        ReDim eo2_ypas(50)
        ReDim eo2_zpas(50)
        ReDim eo2_spas(50)
        ReDim eo2_rpas(50)
        ReDim eo2_dpas(50)
        ReDim eo2_3pas(50)
        'Arrey che memorizzano i dati dei casi e delle combinazioni possibili
        ReDim cc2_nome(50)
        ReDim cc2_desc(50)
        ReDim cc2_tipo(50)
        ReDim cc2_sism(50)
        ReDim cc2_nses(50)
        ' Allocates 51 × 129 × 301 = 1,980,279 elements at construction, by far the largest array
        ' here. Its last bound is the same 300 used by the mesh point arrays, so a change to one
        ' must be matched in the other, or an index that is valid in one will run past the end of
        ' the other.
        ReDim cc2_pspm(50, 128, 300)
        ' Same first two bounds as cc2_pspm, so 51 × 129 × 51 = 335,529 elements; its last bound
        ' is the 50 used for eo2_xpas and the other joint arrays.
        ReDim cc2_pseo(50, 128, 50)
        'Arrey che memorizzano i sollecitazioni imposte su teste palo
        ReDim ss2_Nx(25000)
        ReDim ss2_Ny(25000)
        ReDim ss2_Nz(25000)
        ReDim ss2_Mx(25000)
        ReDim ss2_My(25000)
        ReDim ss2_Mz(25000)
        'Arrey che memorizzano le tipologie di terreno
        ReDim tt2_nome(20)
        ReDim tt2_desc(20)
        ReDim tt2_ucol(20)
        ReDim tt2_col(20)
        ReDim tt2_tip(20)       'Tipo di terreno
        ReDim tt2_tecl(20)      'Classificazione
        ReDim tt2_rore(20)      'Resistenza
        ReDim tt2_roco(20)
        'Parametri di resistenza
        ReDim tt2_nvcfi(20)
        ReDim tt2_dscfi(20, 20)
        ReDim tt2_c(20, 20)
        ReDim tt2_fi(20, 20)
        ReDim tt2_nvsu(20)
        ReDim tt2_dssu(20, 20)
        ReDim tt2_su(20, 20)
        ReDim tt2_nvqum(20)
        ReDim tt2_dsqum(20, 20)
        ReDim tt2_qum(20, 20)
        'Parametri deformabilità
        ReDim tt2_gd(20)
        ReDim tt2_gt(20)
        ReDim tt2_mode1(20)     'Modulo edometrico verine(kPa)
        ReDim tt2_modg1(20)     'Modulo di taglio dinamico iniziale (kPa)
        'Parametri liquefazione
        ReDim tt2_liqu(20)
        ReDim tt2_vs(20)
        'Arrey che memorizzano le stratigrafie geotecniche
        ReDim st2_nome(20)
        ReDim st2_strnro(20)
        ReDim st2_strtt(20, 20)
        ReDim st2_strz0(20, 20)
        ReDim st2_strz1(20)     'Quota piano campagna
        ReDim st2_strdic(20, 20)
        'Falde
        ReDim st2_falnro(20)    'Numero di falde
        ReDim st2_falz0(20, 20) 'Quota inizio falda
        ReDim st2_falz1(20, 20) 'Quota fine falda
        ReDim st2_falgw(20, 20) 'Gradiente piezometrico
        ReDim st2_falatt(20, 20)  'La falda è attiva nella verifica corrente
        ReDim st2_faluzp(20, 20)  'La falda ha pressione-quota zero assegnati (no input automatico)
        ReDim st2_falzp(20, 20) 'Quota zero delle pressioni
        'Valori globali
        ReDim st2_cm_slu(20)
        ReDim st2_cm_slei(20)
        ReDim st2_cm_slel(20)
        ReDim st2_pfd(20)
        'Prove Standard Penetration Test
        ReDim ps2_nome(20)       'Nome della stratigrafia
        ReDim ps2_ptnro(20)      'Numero dei punti con i singoli valori
        ' 21 × 2001 = 42,021 slots per array; ps2_ptnro gives the number of points actually used
        ' for each test.
        ReDim ps2_ptz(20, 2000)  'Quota dei singoli punti
        ReDim ps2_ptn(20, 2000)  'Conteggio delle serie
        'Prove Cone Penetration Test
        ReDim pc2_nome(20)
        ReDim pc2_ptnro(20)
        ReDim pc2_ptz(20, 2000)
        ReDim pc2_ptqc(20, 2000)
        ReDim pc2_ptfs(20, 2000)
        'Schede modello di calcolo portata di base palo
        ReDim qb2_desc(100)
        ReDim qb2_asseg_at(100)
        ReDim qb2_asseg_co(100)
        ReDim qb2_asseg_pll(100)
        ReDim qb2_asseg_sdi(100)
        ReDim qb2_asseg_sdt(100)
        ReDim qb2_asseg_sde(100)
        ReDim qb2_asseg_sdm(100)
        ReDim qb2_vesic_at(100)
        ReDim qb2_vesic_co(100)
        ReDim qb2_vesic_mdp(100)
        ReDim qb2_vesic_dp0(100)
        ReDim qb2_vesic_dp1(100)
        ReDim qb2_vesic_mfp(100)
        ReDim qb2_vesic_fp0(100)
        ReDim qb2_vesic_fp1(100)
        ReDim qb2_prspt_at(100)
        ReDim qb2_prspt_co(100)
        ReDim qb2_prspt_ts(100)
        ReDim qb2_prcpt_at(100)
        ReDim qb2_prcpt_co(100)
        ReDim qb2_prcpt_ts(100)
        ReDim qb2_prcpt_nd(100)
        ReDim qb2_jalan_at(100)
        ReDim qb2_jalan_co(100)
        ReDim qb2_reone_at(100)
        ReDim qb2_reone_co(100)
        ReDim qb2_berez_at(100)
        ReDim qb2_berez_co(100)
        ReDim qb2_coesi_at(100)
        ReDim qb2_coesi_co(100)
        ReDim qb2_coesi_tnc(100)
        ReDim qb2_coesi_nc0(100)
        ReDim qb2_coesi_urc(100)
        ReDim qb2_asgit_at(100)
        ReDim qb2_asgit_co(100)
        ReDim qb2_asgit_mqb(100)
        ReDim qb2_asgit_nqn(100)
        ReDim qb2_asgit_nqcor(100)
        ReDim qb2_asgit_nq0(100)
        ReDim qb2_asgit_ncc(100)
        ReDim qb2_asgit_nc0(100)
        ReDim qb2_asgit_mzc(100)
        ReDim qb2_asgit_zc0(100)
        ReDim qb2_rocci_at(100)
        ReDim qb2_rocci_co(100)
        ReDim qb2_rocci_mpq(100)
        ReDim qb2_rocci_mpq0(100)
        ReDim qb2_rocci_mpq1(100)
        ReDim qb2_avvit_at(100)
        ReDim qb2_avvit_co(100)
        ReDim qb2_avvit_mqb(100)
        ReDim qb2_avvit_ncqcm(100)
        ReDim qb2_avvit_conc0(100)
        'Schede modello di calcolo portata laterale palo
        ReDim qs2_desc(100)
        ReDim qs2_asseg_at(100)
        ReDim qs2_asseg_co(100)
        ReDim qs2_asseg_fsc(100)
        ReDim qs2_asseg_fst(100)
        ReDim qs2_asseg_sdc(100)
        ReDim qs2_asseg_sdt(100)
        ReDim qs2_gener_at(100)
        ReDim qs2_gener_co(100)
        ReDim qs2_gener_mk(100)
        ReDim qs2_gener_k(100)
        ReDim qs2_gener_k1_pi(100)
        ReDim qs2_gener_k1_pt(100)
        ReDim qs2_gener_k1cp_pi(100)
        ReDim qs2_gener_k1cp_pt(100)
        ReDim qs2_gener_k1co_pi(100)
        ReDim qs2_gener_k1co_pt(100)
        ReDim qs2_gener_k1a_pi(100)
        ReDim qs2_gener_k1a_pt(100)
        ReDim qs2_gener_k1l_pi(100)
        ReDim qs2_gener_k1l_pt(100)
        ReDim qs2_gener_k1sa_pi(100)
        ReDim qs2_gener_k1sa_pt(100)
        ReDim qs2_gener_md(100)
        ReDim qs2_gener_d(100)
        ReDim qs2_gener_d1_pi(100)
        ReDim qs2_gener_d1_pt(100)
        ReDim qs2_gener_d1cp_pi(100)
        ReDim qs2_gener_d1cp_pt(100)
        ReDim qs2_gener_d1co_pi(100)
        ReDim qs2_gener_d1co_pt(100)
        ReDim qs2_gener_d1a_pi(100)
        ReDim qs2_gener_d1a_pt(100)
        ReDim qs2_gener_d1l_pi(100)
        ReDim qs2_gener_d1l_pt(100)
        ReDim qs2_gener_d1sa_pi(100)
        ReDim qs2_gener_d1sa_pt(100)
        ReDim qs2_gener_dp(100)
        ReDim qs2_kulha_at(100)
        ReDim qs2_kulha_co(100)
        ReDim qs2_kulha_df(100)
        ReDim qs2_kulha_pk(100)
        ReDim qs2_kulha_kk(100)
        ReDim qs2_kulha_dp(100)
        ReDim qs2_meyer_at(100)
        ReDim qs2_meyer_co(100)
        ReDim qs2_debee_at(100)
        ReDim qs2_debee_co(100)
        ReDim qs2_reese_at(100)
        ReDim qs2_reese_co(100)
        ReDim qs2_reone_at(100)
        ReDim qs2_reone_co(100)
        ReDim qs2_meard_at(100)
        ReDim qs2_meard_co(100)
        ReDim qs2_meard_gc(100)
        ReDim qs2_meard_zm(100)
        ReDim qs2_malfa_at(100)
        ReDim qs2_malfa_co(100)
        ReDim qs2_malfa_mi(100)
        ReDim qs2_malfa_mt(100)
        ReDim qs2_malfa_mi0a(100)
        ReDim qs2_malfa_mt0a(100)
        ReDim qs2_malfa_mt1a(100)
        ReDim qs2_malfa_mt2p(100)
        ReDim qs2_malfa_mi2a(100)
        ReDim qs2_malfa_mt3a(100)
        ReDim qs2_malfa_mi2acp(100)
        ReDim qs2_malfa_mt3acp(100)
        ReDim qs2_malfa_mi2aco(100)
        ReDim qs2_malfa_mt3aco(100)
        ReDim qs2_malfa_mi2aa(100)
        ReDim qs2_malfa_mt3aa(100)
        ReDim qs2_malfa_mi2al(100)
        ReDim qs2_malfa_mt3al(100)
        ReDim qs2_malfa_mi2asa(100)
        ReDim qs2_malfa_mt3asa(100)
        ReDim qs2_mbeta_at(100)
        ReDim qs2_mbeta_co(100)
        ReDim qs2_mbeta_mb(100)
        ReDim qs2_mbeta_mb0d(100)
        ReDim qs2_mbeta_mb0k(100)
        ReDim qs2_busdo_at(100)
        ReDim qs2_busdo_co(100)
        ReDim qs2_busdo_cd(100)
        ReDim qs2_busdo_mqs(100)
        ReDim qs2_busdo_tin(100)
        ReDim qs2_busdo_bp_cn(100)
        ReDim qs2_busdo_bp_cs(100)
        ReDim qs2_asgit_at(100)
        ReDim qs2_asgit_co(100)
        ReDim qs2_asgit_mqs(100)
        ReDim qs2_asgit_ckn(100)
        ReDim qs2_asgit_qsc(100)
        ReDim qs2_asgit_mzc(100)
        ReDim qs2_asgit_zc0(100)
        ReDim qs2_asgit_lqn(100)
        ReDim qs2_rocci_at(100)
        ReDim qs2_rocci_co(100)
        ReDim qs2_rocci_rfq(100)
        ReDim qs2_rocci_mfm(100)
        ReDim qs2_rocci_mfm1r(100)
        ReDim qs2_rocci_mfm1f(100)
        ReDim qs2_rocci_mrf(100)
        ReDim qs2_rocci_mrf1(100)
        ReDim qs2_rocci_mrf2(100)
        ReDim qs2_avvit_at(100)
        ReDim qs2_avvit_co(100)
        ReDim qs2_avvit_mqs(100)
        ReDim qs2_avvit_mknca(100)
        ReDim qs2_avvit_mknca1(100)
        ReDim qs2_avvit_mkncs(100)
        ReDim qs2_avvit_mkncs1(100)
        ReDim qs2_avvit_mdnca(100)
        ReDim qs2_avvit_mdnca1(100)
        ReDim qs2_avvit_mdncs(100)
        ReDim qs2_avvit_mdncs1(100)
        ReDim qs2_avvit_macca(100)
        ReDim qs2_avvit_macca1(100)
        ReDim qs2_avvit_maccs(100)
        ReDim qs2_avvit_maccs1(100)
        ReDim qs2_avvit_mzc(100)
        ReDim qs2_avvit_zc0(100)
        'Schede modello di calcolo resistenza alla trazione
        ReDim ra2_desc(100)
        ReDim ra2_metodo(100)
        ReDim ra2_asseg_rat(100)
        ReDim ra2_asseg_sdt(100)
        ReDim ra2_meyad_dp(100)
        ReDim ra2_ghaly_tdr(100)
        ReDim ra2_ghaly_dr0(100)
        ReDim ra2_ghaly_tfi(100)
        ReDim ra2_ghaly_fi0(100)
        ReDim ra2_ghaly_tgd(100)
        ReDim ra2_ghaly_gd0(100)
        'Schede modello di calcolo resistenza al taglio
        ReDim tr2_desc(100)
        ReDim tr2_asseg_at(100)
        ReDim tr2_asseg_co(100)
        ReDim tr2_asseg_plc(100)
        ReDim tr2_coesi_at(100)
        ReDim tr2_coesi_co(100)
        ReDim tr2_coesi_dp(100)
        ReDim tr2_coesi_kc(100)
        ReDim tr2_brhan_at(100)
        ReDim tr2_brhan_co(100)
        ReDim tr2_broms_at(100)
        ReDim tr2_broms_co(100)
        ReDim tr2_broms_mpl(100)
        'Schede modello di calcolo modulo di reazione orizzontale
        ReDim ks2_desc(100)
        ReDim ks2_asseg_at(100)
        ReDim ks2_asseg_co(100)
        ReDim ks2_asseg_kso(100)
        ReDim ks2_linea_at(100)
        ReDim ks2_linea_co(100)
        ReDim ks2_linea_mks(100)
        ReDim ks2_linea_ta(100)
        ReDim ks2_linea_cb(100)
        ReDim ks2_linea_ki(100)
        ReDim ks2_palto_at(100)
        ReDim ks2_palto_co(100)
        ReDim ks2_palto_mkl(100)
        ReDim ks2_palto_kl(100)
        ReDim ks2_palto_men(100)
        ReDim ks2_palto_en(100)
        'Parametri di modifica fattori iterativi ricoprimento terreno
        ReDim no2_n08_tab6p4piv_n(20)
        ReDim no2_n08_tab6p4piv_csi3(20)
        ReDim no2_n08_tab6p4piv_csi4(20)
        'Parametri di modifica fattori iterativi spinta passiva devono essere 4 max
        ReDim no2_n08_tab6p6piii_n(20)
        ReDim no2_n08_tab6p6piii_csia3(20)
        ReDim no2_n08_tab6p6piii_csia4(20)
        'Arrey che memorizzano le tipologie di calcestruzzo
        ReDim no2_n08_cls_cla(5)
        ReDim no2_n08_cls_no(5)
        ReDim no2_n08_cls_fck(5)
        ReDim no2_n08_cls_ec2(5)
        ReDim no2_n08_cls_ecu(5)
        ReDim no2_n08_cls_nu(5)
        ReDim no2_n08_cls_gc(5)
        ReDim no2_n08_cls_acc(5)
        ReDim no2_n08_cls_pv(5)
        'Arrey che memorizzano le tipologie di acciaio armatura
        ReDim no2_n08_bar_cla(5)
        ReDim no2_n08_bar_tlc(5)
        ReDim no2_n08_bar_no(5)
        ReDim no2_n08_bar_fyk(5)
        ReDim no2_n08_bar_euk(5)
        ReDim no2_n08_bar_ftfyk(5)
        ReDim no2_n08_bar_me(5)
        ReDim no2_n08_bar_gs(5)
        ReDim no2_n08_bar_pv(5)
        'Arrey che memorizzano le tipologie di acciaio da carpenteria
        ReDim no2_n08_acc_cla(5)
        ReDim no2_n08_acc_no(5)
        ReDim no2_n08_acc_nn(5)
        ReDim no2_n08_acc_fyk0(5)
        ReDim no2_n08_acc_fyk1(5)
        ReDim no2_n08_acc_ftk0(5)
        ReDim no2_n08_acc_ftk1(5)
        ReDim no2_n08_acc_me(5)
        ReDim no2_n08_acc_nu(5)
        ReDim no2_n08_acc_tp(5)
        ReDim no2_n08_acc_gm0(5)
        ReDim no2_n08_acc_gm1(5)
        ReDim no2_n08_acc_gm2(5)
        ReDim no2_n08_acc_gm3(5)
        ReDim no2_n08_acc_pv(5)

        'Memorizzazione dati legati al Wizard
        'Variabili che vengono salvate nel database
        ReDim wz2_t02_tpa(5)
        ReDim wz2_t02_ipa(5)
        ReDim wz2_t02_lc_no(100)
        ReDim wz2_t02_lc_nr(100)
        ReDim wz2_t02_lc_nc(100)
        '------------------------------------------------------------------------
        'Variabili che vengono calcolate tramite routine specifica
        ReDim se2_zmin(31, 5)            'Minimo del contorno
        ReDim se2_ymin(31, 5)
        ReDim se2_zmax(31, 5)            'Massimo del contorno
        ReDim se2_ymax(31, 5)
        ReDim se2_Acls(31, 5)            'Area, peso e momento inerzia contorni di calcestruzzo resistente
        ReDim se2_pcls(31, 5)
        ReDim se2_jzgcls(31, 5)
        ReDim se2_jygcls(31, 5)
        ReDim se2_zbar(31, 5)            'Centro armatura contorni
        ReDim se2_ybar(31, 5)
        ReDim se2_padre(31, 5)           'Numero del contorno che inserisce la barra
        ReDim se2_zmiG(31)               'Valori globali di minimo massimo area e altre grandezze
        ReDim se2_ymiG(31)
        ReDim se2_zmaG(31)
        ReDim se2_ymaG(31)
        ReDim se2_AclG(31)
        ReDim se2_pclG(31)
        ReDim se2_jzgclG(31)
        ReDim se2_jygclG(31)
        ReDim se2_zbaG(31)
        ReDim se2_ybaG(31)

    End Sub

#Region "Gestione database generico"
    'INTERROGAZIONE DEL DATABASE GENERALE AZZERAMENTO DEL DATABASE GENERALE RESET PER IL WORKER

    Friend Sub db3_db_reset()

        'Azzeramento del database
        db3_db_azzera()

        'Dati generali della palificata
        gr2_desc = "Palificata."
        ' db3_db_azzera has already run at this point, so everything below is written over cleared
        ' data. Only gr2_desc differs from the cleared state.
        gr2_orda = OrigineDati.Nessuno
        gr2_dwm_idmg = -1
        gr2_dwm_nnvi = String.Empty
        gr2_dw_imps = False
        gr2_dw_impc = False
        gr2_dw_imst = False

        'Definito il numero di punti di maglia
        pm2_nro = 4
        ' The four points are the corners of a 200 × 200 square centred on the origin. The
        ' arguments are the slot, then x, then y.
        pm3_predef_puntomaglia(0, -100, 100) : pm2_nome(0) = "Palo 1"     'Ritorna un punto maglia rettangolare con un solo palo
        pm3_predef_puntomaglia(1, 100, 100) : pm2_nome(1) = "Palo 2"      'Ritorna un punto maglia rettangolare con un solo palo
        pm3_predef_puntomaglia(2, -100, -100) : pm2_nome(2) = "Palo 3"      'Ritorna un punto maglia rettangolare con un solo palo
        pm3_predef_puntomaglia(3, 100, -100) : pm2_nome(3) = "Palo 4"      'Ritorna un punto maglia rettangolare con un solo palo

        'Definito il numero di teste pali
        tc2_nro = 1
        tc3_predef_palo(0)               'Assegnazione palo cls
        tm2_nro = 1
        tm3_predef_palo(0)               'Assegnazione palo metallico
        tv2_nro = 1
        tv3_predef_palo(0)               'Assegnazione palo vetroresina
        tg2_nro = 1
        tg3_predef_palo(0)               'Definizione palo generico

        'Assegnazione sezioni
        se2_nro = 2
        ' se2_nro = 2 matches the two sections filled here: 0 is circular and 1 is rectangular.
        ' Each section is set up first and then passed to se3_sezione_limiti.
        se3_imposta_sezione_predefinita(0, FormaSezione.Circolare)
        se3_sezione_limiti(0, String.Empty, "", 0)
        se3_imposta_sezione_predefinita(1, FormaSezione.Rettangolare)
        se3_sezione_limiti(1, String.Empty, "", 0)

        'Dati tipologici dell'entità oscura:
        eo2_zppo = 0
        eo2_hstr = 50
        eo2_hmag = 0
        eo2_fmag = 0
        eo2_desc = String.Empty

        'Dati di contorno dell'entità oscura:
        eo2_nver = 4
        ' The vertices are listed in order around the square, so consecutive points form its
        ' edges.
        eo2_xver(0) = -150 : eo2_yver(0) = 150
        eo2_xver(1) = 150 : eo2_yver(1) = 150
        eo2_xver(2) = 150 : eo2_yver(2) = -150
        eo2_xver(3) = -150 : eo2_yver(3) = -150

        'Definizione dei giunti
        eo2_npas = 1
        eo2_xpas(0) = 0 : eo2_ypas(0) = 0 : eo2_zpas(0) = 0 : eo2_spas(0) = 1
        eo2_rpas(0) = 0 : eo2_dpas(0) = String.Empty : eo2_3pas(0) = -1

        'Condizioni di carico
        cc2_orso = OrigineSollecitazioni.PuntiMaglia
        ' The count is 0, yet slot 0 is still written so that it does not keep values from before.
        cc2_nro = 0
        cc2_nome(0) = String.Empty
        cc2_desc(0) = String.Empty
        cc2_tipo(0) = TipoCaso.Nessuno
        cc2_sism(0) = False
        cc2_nses(0) = 0
        cc2_pspm(0, 0, 0) = -1
        cc2_pseo(0, 0, 0) = -1

        'Sollecitazioni su teste palo
        ss2_nro = 0
        ss2_Nx(0) = 0
        ss2_Ny(0) = 0
        ss2_Nz(0) = 0
        ss2_Mx(0) = 0
        ss2_My(0) = 0
        ss2_Mz(0) = 0

        'Assegnazione tipologie di terreno
        tt2_nro = 1
        tt3_predef_terreno(0, CategoriaTerreno.NonCoesivo)

        'Assegnazione stratigrafia
        st2_nro = 1
        st3_predef_stratigrafia(0)

        'Prove di laboratorio
        ps2_nro = 0
        pc2_nro = 0

        'Definizione delle schede modello di calcolo portata di base
        qb2_nro = 4
        qb3_predef_scheda(0, 0)
        qb3_predef_scheda(1, 1)
        qb3_predef_scheda(2, 2)
        qb3_predef_scheda(3, 3)

        'Definizione delle schede modello di calcolo portata laterale
        qs2_nro = 5
        qs3_predef_scheda(0, 0)
        qs3_predef_scheda(1, 1)
        qs3_predef_scheda(2, 2)
        qs3_predef_scheda(3, 3)
        qs3_predef_scheda(4, 4)

        'Definizione delle schede modello di calcolo resistenza a trazione
        ra2_nro = 3
        ra3_predef_scheda(0, 0)
        ra3_predef_scheda(1, 1)
        ra3_predef_scheda(2, 2)

        'Definizione delle schede modello di calcolo resistenza a taglio
        tr2_nro = 2
        tr3_predef_scheda(0, 0)
        tr3_predef_scheda(1, 1)

        'Definizione delle schede modello di calcolo modulo di reazione
        ks2_nro = 2
        ks3_predef_scheda(0, 0)
        ks3_predef_scheda(1, 1)

        'Predefinizione delle varie verifiche
        sd3_predef_ve(1, 1, 2, 0, 3, 1, 1, 2, 3, 4)

        'Definizione default delle schede modello di calcolo portata di base
        pm3_schedaqb_assegna_predef()

        'Definizione default delle schede modello di calcolo portata laterale
        pm3_schedaqs_assegna_predef()

        'Definizione default delle schede modello di calcolo resistenza trazione
        pm3_schedara_assegna_predef()

        'Predefinizione dei parametri di output
        sd3_predef_or(1, 1, 1, 1, 1, 1, 1, 1)

        'Definizione delle schede modello di calcolo resistenza taglio
        pm3_schedatr_assegna_predef()
        'Definizione delle schede modello di calcolo modulo di reazione orizzontale
        pm3_schedaks_assegna_predef()
        'Predefinizioni parametri liquefazione
        vv3_predef_liquefazione()
        'Predefinizione parametri di carico critico
        vv3_predef_caricocritico()
        'Predefinizioni parametri di interazione cinematica
        vv3_predef_intcinematica()

        'Gestione immissione normativa
        '-------------------------------------------------------------------
        'Utilizzo per default le norme NTC08
        no2_norma = NormativaUtilizzata.NTC08
        'Assegnazione predefinita della normativa NTC 2008
        no2_n08_meta = TipoAnalisiNTC08.SLUeSLEaiSoliPali
        ' The code and approach are set before the no3_ntc08_predef_* calls, which follow it.
        no2_n08_appr = ApproccioNTC08.Approccio2
        no3_ntc08_predef_sisma()
        no3_ntc08_predef_coef()
        'Definizione del numero di tipologie di calcestruzzo
        no2_n08_cls_nro = 1
        no3_ntc08_predef_cls(0)
        'Definizione del numero di tipologie di acciaio da armatura
        no2_n08_bar_nro = 1
        no3_ntc08_predef_bar(0)
        'Definizione del numero di tipologie di acciaio da carpenteria
        no2_n08_acc_nro = 1
        no3_ntc08_predef_acc(0)
        no3_ntc08_predef_altro()
        '-------------------------------------------------------------------
        wz3_predef_0()
        wz3_predef_1()
    End Sub

    'AZZERAMENTO DEL DATABASE GENERALE

    Friend Sub db3_db_azzera()

        'Azzeramento del database generale
        db3_db_azzera_generale()
        'Azzeramento dell'arrey dei punti maglia
        db3_db_azzera_punti_maglia()
        'Azzeramento delle tipologie pali
        db3_db_azzera_tipologie_pali()
        'Azzeramento dell'arrey delle sezioni
        db3_db_azzera_sezioni()
        'Azzeramento dell'arrey delle entità oscure
        db3_db_azzera_entita_oscura()
        'Azzeramento dell'arrey dei casi
        db3_db_azzera_casi()
        'Azzerameneto dell'arrey dei sestetti di input globale
        db3_db_azzera_sestetti()
        'Azzeramento delle tipologie di terreno
        db3_db_azzera_tipologie_terreno()
        'Azzeramento delle strtaigrafie
        db3_db_azzera_stratigrafie()
        'Azzeramento delle prove spt
        db3_db_azzera_prove_spt()
        'Azzeramento delle prove cpt
        db3_db_azzera_prove_cpt()
        'Azzeramento delle schede modello di calcolo portata di base
        db3_db_azzera_schede_qb()
        'Azzeramento delle schede modello di calcolo portata laterale
        db3_db_azzera_schede_qs()
        'Azzeramento delle schede modello di calcolo resistenza a taglio
        db3_db_azzera_schede_tr()
        'Azzeramento delle schede modello di calcolo modulo di reazione
        db3_db_azzera_schede_ks()
        'Azzeramento dell'assegnazione di default alle schede modello di calcolo
        db3_db_azzera_default_schede()
        'Azzeramento delle varie verifiche
        db3_db_azzera_varieverifiche()
        'Azzeramento dell'arrey parametri normativa utilizzata
        db3_db_azzera_normativa()
        'Azzeramento dell'arrey del wizard
        db3_db_azzera_wizard()

    End Sub

    'AZZERAMENTO PARTE GENERALE DATABASE

    Friend Sub db3_db_azzera_generale()
        ' Clears the general data. When called through db3_db_reset, gr2_desc is then set again to
        ' the default description.
        gr2_desc = String.Empty
        gr2_orda = OrigineDati.Nessuno
        gr2_dwm_idmg = -1
        gr2_dwm_nnvi = String.Empty
        gr2_dw_imps = False
        gr2_dw_impc = False
        gr2_dw_imst = False


    End Sub

    'AZZERAMENTO PUNTI MAGLIA

    Friend Sub db3_db_azzera_punti_maglia()
        ' The count is cleared first, and then every slot is reset, not only the first pm2_nro.
        ' Slots beyond the old count therefore cannot hold stale data when the count grows again.
        pm2_nro = 0
        Dim j As Integer
        ' The bound 300 must equal the one used in ReDim pm2_xpm(300). If the loop bound is
        ' larger, pm3_azzera_puntomaglia is handed an index past the end of the arrays; if it is
        ' smaller, the last slots keep old values.
        For j = 0 To 300
            pm3_azzera_puntomaglia(j)
        Next
    End Sub

    'AZZERAMENTO DELLE TIPOLOGIE PALO

    Friend Sub db3_db_azzera_tipologie_pali()
        Dim j As Integer

        'Palo di cls
        tc2_nro = 0
        ' The bound 10 matches the ReDim of the tc2_ arrays. The tm, tv and tg loops below use the
        ' same bound for their own arrays.
        For j = 0 To 10
            tc3_azzera_palo(j)
        Next j
        'Palo metallico
        tm2_nro = 0
        For j = 0 To 10
            tm3_azzera_palo(j)
        Next j
        'Palo di vetroresina
        tv2_nro = 0
        For j = 0 To 10
            tv3_azzera_palo(j)
        Next j
        'Palo generico
        tg2_nro = 0
        For j = 0 To 10
            tg3_azzera_palo(j)
        Next j

    End Sub

    'AZZERAMENTO DELLE SEZIONI

    Friend Sub db3_db_azzera_sezioni()
        Dim j As Integer
        se2_nro = 0
        ' The bound 31 matches the ReDim of the se2_ arrays, so all 32 sections are reset.
        For j = 0 To 31
            se3_azzera_sezione(j)
        Next
    End Sub

#End Region

End Class
