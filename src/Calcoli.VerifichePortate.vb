' Runs the pile-foundation checks that turn stored forces, displacements and capacities into
' resistance, demand, safety factor and pass/fail records in the DBRisultati tables, and also runs
' the per-case capacity calculation. calc_portata_caso copies one case's partial-factor options
' from DBPalificate into the calculation options, optionally writes report sections, and then
' computes capacities and the mobilisation curve through GeoPalo. veri_predisponi_ calls
' db3_crea_veri_puntimaglia_ and reports failure when it returns false. veri_portate_ handles
' bearing capacity, transverse resistance and vertical settlement, and veri_strutturali_pl_
' handles horizontal displacement and critical load. In both, each check loops over mesh points,
' load cases and sections, gets its storage index from pm3_ver_ind_, and skips a point/case pair
' when that index is negative; veri_strutturali_fus_ passes each case of a typology to
' PrxVerificheStruTipoCaso.
Imports OmniaIS

Partial Module Calcoli

    ''' <summary>
    ''' Prepares and calculates one load case icas: it writes the case's options into ocal, then
    ''' calls GeoPalo.CalcolaPortate followed by GeoPalo.CalcolaCurvaDiMobilitazione on the same
    ''' inputs. When orel is Nothing, every report step is skipped and only the two calculations
    ''' run, in the same order.
    ''' </summary>
    Private Sub calc_portata_caso(ByVal db As DBPalificate, ByVal icas As Integer, ByVal dp As GeoDatiPalo, _
                                ByVal imqb As IList(Of GeoPaloInsMetQb), ByVal imqs As IList(Of GeoPaloInsMetQs), _
                                ByVal imra As IList(Of GeoPaloInsMetRa), ByVal imks As IList(Of GeoPaloInsMetKs), _
                                ByVal imtr As IList(Of GeoPaloInsMetTr), _
                                ByVal ocal As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, _
                                ByVal eer As IErrAscoltatoreEsteso)

        ' Numerazione paragrafi
        Dim nn As IRelInsElementi = Nothing
        ' nn holds the report's current container so that it can be restored after each temporary
        ' swap below; it stays Nothing when no report is requested.
        If orel IsNot Nothing Then
            nn = orel.Relazione
        End If

        ' Titolo
        If orel IsNot Nothing Then
            Dim tit As String = db.cc3_nome_caso_(icas, True, True)
            ' If the database has no name for the case, the title falls back to a one-based
            ' number, so case index 0 is titled "Caso 1".
            If String.IsNullOrEmpty(tit) Then
                tit = String.Format("Caso {0}", icas + 1)
            End If
            Dim p As RelETitolo = New RelETitolo(tit, 2, nn)
        End If

        ' Lettura opzioni
        ocal.UsaFsPalo = db.cc3_por_usafspalo_(icas)
        ' Every use/value pair is read from the database for this case before any calculation
        ' runs, so the options already in ocal are overwritten and GeoPalo sees only this case's
        ' factors.
        ocal.FsPalo = db.cc3_por_fspalo_(icas)
        ocal.UsaFsProve = db.cc3_por_usafsprove_(icas)
        ocal.FsProve = db.cc3_por_fsprove_(icas)
        ocal.UsaFsTerreno = db.cc3_por_usafsterreno_(icas)
        ocal.FsTerreno = db.cc3_por_fsterreno_(icas)
        ocal.UsaFsAzioni = db.cc3_por_usafsazioni_(icas)
        ocal.FsAzioni = db.cc3_por_fsazioni_(icas)
        ocal.UsaFsAncoraggio = db.cc3_por_usafsanc_(icas)
        ocal.FsAncoraggio = db.cc3_por_fsanc_(icas)
        ocal.UsaFsProveAncoraggio = db.cc3_por_usafsproveanc_(icas)
        ocal.FsProveAncoraggio = db.cc3_por_fsproveanc_(icas)
        ocal.UsaOpzSisma = db.cc3_por_usaopzsisma_(icas)
        ocal.OpzSisma = db.cc3_por_opzsisma_(icas)

        ' Contesto 1
        If orel IsNot Nothing Then
            ' Points orel.Relazione at a new container n1 while the safety-factor description is
            ' built, then appends n1 to nn and restores nn; the restore must come last, or later
            ' report text would go into n1.
            Dim n1 As New RelEInsElementi(RelEInsElementi.OpzioneLivTitoli.Aggiungi, 2)
            orel.Relazione = n1

            ' dati coefficienti sicurezza
            GeoPalo.DescrizioneCoeffSicurezza(ocal, orel, dp.Palo.QaatNum > 0)

            ' fine
            nn.Aggiungi(n1)
            ' Restoring nn here makes the self-weight paragraph below a sibling of n1 rather than
            ' a child of it.
            orel.Relazione = nn

            ' aggiunge fattore peso proprio
            If db.cc2_nses(icas) > 0 AndAlso db.cc3_por_usafsazioni_(icas) Then
                Dim fa As Geo.FsAzioni = db.cc3_por_fsazioni_(icas)
                Dim paf As RelEParagrafo = New RelEParagrafo(nn)
                paf.Inserisci("Alle sollecitazioni applicate viene aggiunto il peso proprio del palo, amplificato col coefficiente parziale ")
                ' The symbol is built from separately styled fragments, and each value is
                ' formatted with N2, so 1.3 prints as "1.30".
                paf.Inserisci("g", RelStileTes.RelCarTipo.Pedice)
                paf.Inserisci("G1,fav", RelStileTes.RelPosTesto.Normale)
                paf.Inserisci(String.Format("={0:N2}", fa.GammaG1Fav))
                paf.Inserisci(" o ")
                paf.Inserisci("g", RelStileTes.RelCarTipo.Pedice)
                paf.Inserisci("G1,sfa", RelStileTes.RelPosTesto.Normale)
                paf.Inserisci(String.Format("={0:N2}", fa.GammaG1Sfa))
                paf.Inserisci(" , secondo il caso.")
            End If
        End If

        ' Eventuali verifiche
        If orel IsNot Nothing Then
            ' Contesto 2
            Dim n2 As New RelEInsElementi(RelEInsElementi.OpzioneLivTitoli.Aggiungi, 2)
            ' The same swap-and-restore pattern as n1: the capacity and mobilisation-curve output
            ' is gathered in n2 and then attached to nn as one block.
            orel.Relazione = n2

            ' calcola le portate di tutti gli elementi
            GeoPalo.CalcolaPortate(dp, imqb, imqs, imra, imks, imtr, ocal, orel, eer)

            ' calcola la curva di mobilitazione
            GeoPalo.CalcolaCurvaDiMobilitazione(dp, imqb, imqs, imra, ocal, orel, eer)

            ' fine
            nn.Aggiungi(n2)
            ' Restores the outer container so that whatever the caller writes next continues at
            ' the case's level.
            orel.Relazione = nn
        Else
            ' calcola le portate di tutti gli elementi
            GeoPalo.CalcolaPortate(dp, imqb, imqs, imra, imks, imtr, ocal, orel, eer)

            ' calcola la curva di mobilitazione
            GeoPalo.CalcolaCurvaDiMobilitazione(dp, imqb, imqs, imra, ocal, orel, eer)
        End If

    End Sub

    ''' <summary>
    ''' Returns False, after sending a message, only when ri.db3_crea_veri_puntimaglia_(db) fails;
    ''' otherwise it returns True and changes nothing else.
    ''' </summary>
    Private Function veri_predisponi_(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal ies As IMsgEsecuzione) As Boolean

        ies.MsgAscoltatore.Messaggio("Predisposizione dei dati per la verifica.", Msg.TipoMessaggio.Azione)
        If Not ri.db3_crea_veri_puntimaglia_(db) Then
            ies.MsgAscoltatore.Messaggio("Raggiunto il massimo di dati per verifiche.", Msg.TipoMessaggio.ContinuaSenzaRisposta)
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Runs in two passes over all mesh points. The first pass writes bearing-capacity and
    ''' transverse checks in full, and for vertical settlement writes only the direct settlement
    ''' (dv1), the signed limit (rd) and the axial force (dv3). The second pass adds the settlement
    ''' caused by the other points (dv2) and then sets sd, fs and the pass flag. The second pass
    ''' reads dv1 and rd from the first, so the first must finish for every point before it starts.
    ''' The function always returns True.
    ''' </summary>
    Private Function veri_portate_(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal ies As IMsgEsecuzione) As Boolean

        ' messaggio iniziale
        ies.MsgAscoltatore.Messaggio("Verifiche di capacità portante.", Msg.TipoMessaggio.Azione)

        ' ciclo su tutti i punti maglia
        For ipm As Integer = 0 To db.pm2_nro - 1
            ies.MsgAscoltatore.Messaggio(String.Format(" - Punto maglia {0} di {1}.", ipm + 1, db.pm2_nro), Msg.TipoMessaggio.Azione)

            ' Peso specifico per calcolare la componente lungo l asse del palo
            Dim g As Double = db.tp3_peso_(db.pm2_tpa(ipm), db.pm2_ipa(ipm), False)

            ' ciclo su tutte le combinazioni
            For icas As Integer = 0 To db.cc2_nro - 1
                ' The action factors are read once per case and are passed to peso_proprio_palo_
                ' for every section of that case.
                Dim inf As Geo.FsAzioni = db.cc3_por_fsazioni_(icas)

                ' Verifiche con indice risultato nella tabella PM3_Ver_Ind
                Dim iveg As Integer = ri.pm3_ver_ind_(icas, ipm, TipoVerificaPalo.GeoCapacitaPortante)

                ' Axial capacity check. Positive axial force is compared with qtt and negative
                ' force with qtc, both read once per point and case and shared by all sections.
                If iveg >= 0 Then
                    ' capacita portante del palo alle due estremita
                    Dim qtt As Double = ri.pm3_ver_por_Qtt_(icas, ipm)
                    Dim qtc As Double = ri.pm3_ver_por_Qtc_(icas, ipm)

                    ' ciclo sulle sezioni
                    For ises As Integer = 0 To db.cc2_nses(icas) - 1

                        ' inizializza i valori
                        ri.pm3_ver_rd(icas, ises, ipm, iveg, 0)
                        ' Each section starts as rd 0, sd 0 and fs +Infinity; the zero-force
                        ' branch below keeps these values.
                        ri.pm3_ver_sd(icas, ises, ipm, iveg, 0)
                        ri.pm3_ver_fs(icas, ises, ipm, iveg, Double.PositiveInfinity)

                        ' recupera il valore dello sforzo normale
                        Dim nzc As Double = ri.pm3_soll_Nz_(icas, ises, ipm)

                        ' se richiesto, sottrae il peso proprio del palo
                        ri.pm3_ver_dv1(icas, ises, ipm, iveg, 0)
                        ' When the global flag is set, only the nzn output of
                        ' soll_da_glob_a_palo_nz is used to get the weight term tpg, which is
                        ' stored in dv1 and subtracted from the axial force. Resetting dv1 first
                        ' leaves it at 0 when the flag is off.
                        If g_dp.ParGlo(2).ParBoolean(0) Then
                            Dim nzp As Double
                            Dim nzn As Double
                            Dim tpg As Double
                            soll_da_glob_a_palo_nz(g, db.pm2_teta(ipm), nzp, nzn)
                            tpg = peso_proprio_palo_(nzn, inf, nzc)
                            ri.pm3_ver_dv1(icas, ises, ipm, iveg, tpg)
                            nzc -= tpg
                        End If

                        ' valuta il risultato
                        If nzc > 0 Then
                            ' Example: qtt = 500, nzc = 400 gives rd 500, sd 400 and fs 1.25, so
                            ' the check passes; nzc = 600 gives fs 0.83 and fails.
                            ri.pm3_ver_rd(icas, ises, ipm, iveg, qtt)
                            ri.pm3_ver_sd(icas, ises, ipm, iveg, nzc)
                            ri.pm3_ver_fs(icas, ises, ipm, iveg, Math.Abs(qtt / nzc))
                            If nzc > qtt Then
                                ri.pm3_ver_ok(icas, ises, ipm, TipoVerificaPalo.GeoCapacitaPortante, RisultatoVerificaPalo.NonSuperata)
                            Else
                                ri.pm3_ver_ok(icas, ises, ipm, TipoVerificaPalo.GeoCapacitaPortante, RisultatoVerificaPalo.Superata)
                            End If

                        ElseIf nzc < 0 Then
                            ' Demand is stored as a positive magnitude. Example: qtc = 200, nzc =
                            ' -300 gives sd 300 and fs 0.67; -300 < -200, so the check fails.
                            ri.pm3_ver_rd(icas, ises, ipm, iveg, qtc)
                            ri.pm3_ver_sd(icas, ises, ipm, iveg, -nzc)
                            ri.pm3_ver_fs(icas, ises, ipm, iveg, Math.Abs(qtc / nzc))
                            If nzc < -qtc Then
                                ri.pm3_ver_ok(icas, ises, ipm, TipoVerificaPalo.GeoCapacitaPortante, RisultatoVerificaPalo.NonSuperata)
                            Else
                                ri.pm3_ver_ok(icas, ises, ipm, TipoVerificaPalo.GeoCapacitaPortante, RisultatoVerificaPalo.Superata)
                            End If

                        Else
                            ' With zero axial force, the check passes and keeps the initial values
                            ' rd 0, sd 0 and fs +Infinity.
                            ri.pm3_ver_ok(icas, ises, ipm, TipoVerificaPalo.GeoCapacitaPortante, RisultatoVerificaPalo.Superata)
                        End If

                    Next ises

                End If

                ' Verifiche di capacità portanti flettente
                iveg = ri.pm3_ver_ind_(icas, ipm, TipoVerificaPalo.GeoResistenzaTrasversale)

                If iveg >= 0 Then
                    ' resistenza trasverale palo
                    Dim tpl As Double = 0
                    ' The transverse resistance depends on the pile-head constraint: Incastro uses
                    ' Trtr, Cerniera uses Trro, and any other value uses the smaller of the two.
                    If db.pm2_vtpa(ipm) = VincoloTestaPalo.Incastro Then
                        tpl = ri.pm3_ver_por_Trtr_(icas, ipm)
                    ElseIf db.pm2_vtpa(ipm) = VincoloTestaPalo.Cerniera Then
                        tpl = ri.pm3_ver_por_Trro_(icas, ipm)
                    Else
                        Dim ctr As Double = ri.pm3_ver_por_Trtr_(icas, ipm)
                        Dim ctl As Double = ri.pm3_ver_por_Trro_(icas, ipm)
                        tpl = Math.Min(ctr, ctl)
                    End If

                    ' ciclo sulle sezioni
                    For ises As Integer = 0 To db.cc2_nses(icas) - 1

                        ' inizializza i valori
                        ri.pm3_ver_rd(icas, ises, ipm, iveg, 0)
                        ri.pm3_ver_sd(icas, ises, ipm, iveg, 0)
                        ri.pm3_ver_fs(icas, ises, ipm, iveg, Double.PositiveInfinity)

                        ' sforzo normale resistenza flessione
                        ' N.B. questa verifica é fatta combinando le due azioni nelle due direzioni usando
                        '      la vecchia regola dello Sqrt(Nx^2+Ny^2), non é una verifica di tipo presso-flessione
                        '      monoassiale
                        Dim nxs As Double = ri.pm3_soll_Nx_(icas, ises, ipm)
                        Dim nys As Double = ri.pm3_soll_Ny_(icas, ises, ipm)
                        ' The two in-plane components are combined as a vector length, so Nx = 30
                        ' and Ny = 40 give 50; with tpl = 100 this gives fs 2 and the check
                        ' passes.
                        Dim NNN As Double = Math.Sqrt(nxs * nxs + nys * nys)
                        ' A zero resultant passes and keeps the initial values.
                        If NNN > 0 Then
                            ri.pm3_ver_rd(icas, ises, ipm, iveg, tpl)
                            ri.pm3_ver_sd(icas, ises, ipm, iveg, NNN)
                            ri.pm3_ver_fs(icas, ises, ipm, iveg, Math.Abs(tpl / NNN))
                            If NNN > tpl Then
                                ri.pm3_ver_ok(icas, ises, ipm, TipoVerificaPalo.GeoResistenzaTrasversale, RisultatoVerificaPalo.NonSuperata)
                            Else
                                ri.pm3_ver_ok(icas, ises, ipm, TipoVerificaPalo.GeoResistenzaTrasversale, RisultatoVerificaPalo.Superata)
                            End If
                        Else
                            ri.pm3_ver_ok(icas, ises, ipm, TipoVerificaPalo.GeoResistenzaTrasversale, RisultatoVerificaPalo.Superata)
                        End If

                    Next ises

                End If


                ' verifiche al cedimento verticale (se richieste)
                iveg = ri.pm3_ver_ind_(icas, ipm, TipoVerificaPalo.GeoCedimentoVerticale)
                If iveg >= 0 Then
                    ' recupera la capacita portante dal terreno
                    Dim clc As New MatFunLineaSpezzata
                    ' The mobilisation curve is read only when the point has a typology index;
                    ' otherwise clc stays as newly constructed and the fallback branch below is
                    ' taken.
                    If ri.pm2_itp(ipm) >= 0 Then
                        ri.db3_db_leggi_curmob(ri.pm2_itp(ipm), icas, clc)
                    End If

                    ' recupera il cedimento massimo
                    Dim cmx As Double = cedimento_max_(db, ipm, icas)

                    ' ciclo sulle sezioni
                    For ises As Integer = 0 To db.cc2_nses(icas) - 1

                        ' inizializza i valori
                        ri.pm3_ver_rd(icas, ises, ipm, iveg, 0)
                        ' Only rd and dv1 are reset here; sd, fs and the pass flag for settlement
                        ' are written in the second pass.
                        ri.pm3_ver_dv1(icas, ises, ipm, iveg, 0)

                        ' recupera il valore dello sforzo normale
                        Dim nzc As Double = ri.pm3_soll_Nz_(icas, ises, ipm)

                        ' se richiesto, sottrae il peso proprio del palo
                        If g_dp.ParGlo(2).ParBoolean(0) Then
                            ' The same self-weight subtraction as in the capacity check, but tpg
                            ' is not stored; the net force is saved in dv3 instead.
                            Dim nzg As Double
                            Dim nzn As Double
                            Dim tpg As Double
                            soll_da_glob_a_palo_nz(g, db.pm2_teta(ipm), nzg, nzn)
                            tpg = peso_proprio_palo_(nzn, inf, nzc)
                            nzc -= tpg
                        End If

                        ri.pm3_ver_dv3(icas, ises, ipm, iveg, nzc)

                        ' cerca il cedimento del terreno
                        If clc.Numero < 2 Then
                            ' Without a usable curve, no settlement can be read, so dv1 is set to
                            ' an infinity with the force's sign and rd to the limit cmx with the
                            ' same sign. Zero force takes the negative branch. The second pass
                            ' turns any infinite dv1 into a failed check.
                            If nzc > 0 Then
                                ri.pm3_ver_rd(icas, ises, ipm, iveg, cmx)
                                ri.pm3_ver_dv1(icas, ises, ipm, iveg, Double.PositiveInfinity)
                            Else
                                ri.pm3_ver_rd(icas, ises, ipm, iveg, -cmx)
                                ri.pm3_ver_dv1(icas, ises, ipm, iveg, Double.NegativeInfinity)
                            End If
                        Else
                            ' CalcolaX looks up the settlement for the net force on the curve. A
                            ' NaN result is treated like a missing curve, with an infinite dv1 and
                            ' a signed limit.
                            Dim cedi As Double = clc.CalcolaX(nzc)
                            If Double.IsNaN(cedi) Then
                                If nzc > 0 Then
                                    ri.pm3_ver_rd(icas, ises, ipm, iveg, cmx)
                                    ri.pm3_ver_dv1(icas, ises, ipm, iveg, Double.PositiveInfinity)
                                Else
                                    ri.pm3_ver_rd(icas, ises, ipm, iveg, -cmx)
                                    ri.pm3_ver_dv1(icas, ises, ipm, iveg, Double.NegativeInfinity)
                                End If
                            Else
                                ' The found settlement goes into dv1, and the limit takes its
                                ' sign: cedi = 0.01 gives rd = cmx, and cedi = 0 or below gives rd
                                ' = -cmx.
                                ri.pm3_ver_dv1(icas, ises, ipm, iveg, cedi)
                                If cedi > 0 Then ri.pm3_ver_rd(icas, ises, ipm, iveg, cmx) Else ri.pm3_ver_rd(icas, ises, ipm, iveg, -cmx)
                            End If
                        End If

                    Next ises

                End If

            Next icas
        Next ipm

        ' ciclo sui pm per il calcolo dei cedimenti aggiuntivi
        For ipm As Integer = 0 To db.pm2_nro - 1
            ' Second pass: for point ipm it adds the settlement that every other point ipp causes
            ' at ipm, using the distance between them.
            ies.MsgAscoltatore.Messaggio(String.Format(" - Punto maglia {0} di {1}.", ipm + 1, db.pm2_nro), Msg.TipoMessaggio.Azione)

            ' ciclo su tutte le combinazioni
            ' NOTA: i cicli sono invertiti perche un cedimento aggiuntivo e` quello provocato da un punto maglia su di un altro
            For icas As Integer = 0 To db.cc2_nro - 1

                ' Verifiche di cedimento verticale
                Dim iveg As Integer = ri.pm3_ver_ind_(icas, ipm, TipoVerificaPalo.GeoCedimentoVerticale)
                ' Only points and cases with a settlement check take part; dv2 is reset to 0 for
                ' each section before the contributions are added.
                If iveg >= 0 Then

                    ' ciclo sulle sezioni
                    For ises As Integer = 0 To db.cc2_nses(icas) - 1

                        ' azzera i cedimenti aggiuntivi
                        ri.pm3_ver_dv2(icas, ises, ipm, iveg, 0)

                        ' ciclo sui punti maglia/palo per calcolare il cedimento aggiuntivo
                        ' NOTA: in questo caso gi indici sono invertiti
                        For ipp As Integer = 0 To db.pm2_nro - 1
                            ' A point's own effect is excluded because it is already in dv1. With
                            ' three points, point 0 adds contributions from points 1 and 2 only,
                            ' and each contribution is added to the dv2 value already stored.
                            If ipp <> ipm Then
                                ' calcola la distanza tra i pmp
                                Dim dis As Double = G2d.DistanzaPuntoPunto(db.pm3_punto2d_(ipm), db.pm3_punto2d_(ipp))

                                ' calcola il cedimento aggiuntivo
                                Dim cds As Double = cedimento_aggiuntivo_(db, ri, ipp, icas, ises, dis)

                                ' aggiungi il risultato al cedimento aggiuntivo
                                ' NOTA: questa funzione serve a chiamare opportunamente una funzione che guarda nella tabella dei cedimenti aggiuntivi
                                cds += ri.pm3_ver_dv2_(icas, ises, ipm, iveg)

                                ' salva il risultato
                                ri.pm3_ver_dv2(icas, ises, ipm, iveg, cds)
                            End If
                        Next

                    Next ises

                    ' ciclo sulle sezioni per aggiungere il cedimento aggiuntivo al risultato
                    For ises As Integer = 0 To db.cc2_nses(icas) - 1
                        ' Combines the direct settlement, the added settlement and the signed
                        ' limit from the first pass into the final demand, safety factor and pass
                        ' flag.
                        Dim ced1 As Double = ri.pm3_ver_dv1_(icas, ises, ipm, iveg)
                        Dim cds2 As Double = ri.pm3_ver_dv2_(icas, ises, ipm, iveg)
                        Dim capa As Double = ri.pm3_ver_rd_(icas, ises, ipm, iveg)

                        ' memorizza il cedimento aggiuntivo
                        Dim totdv As Double

                        ' An infinite term means the settlement could not be found. Demand becomes
                        ' an infinity with the sign of the limit, fs becomes 0, and the check
                        ' fails.
                        If Double.IsInfinity(ced1) OrElse Double.IsInfinity(cds2) Then
                            If capa > 0 Then
                                ri.pm3_ver_sd(icas, ises, ipm, iveg, Double.PositiveInfinity)
                            Else
                                ri.pm3_ver_sd(icas, ises, ipm, iveg, Double.NegativeInfinity)
                            End If
                            ri.pm3_ver_fs(icas, ises, ipm, iveg, 0)
                            ri.pm3_ver_ok(icas, ises, ipm, TipoVerificaPalo.GeoCedimentoVerticale, RisultatoVerificaPalo.NonSuperata)

                        Else
                            ' controlla se il cedimento totale è inferiore del cedimento del terreno
                            totdv = ced1 + cds2
                            ' Example: ced1 = 0.012, cds2 = 0.003 and capa = 0.025 give totdv
                            ' 0.015 and fs 1.67, so the check passes; magnitudes are compared, so
                            ' the signs do not affect the outcome.
                            ri.pm3_ver_sd(icas, ises, ipm, iveg, totdv)

                            ' A zero total settlement passes with fs +Infinity, which avoids
                            ' dividing by zero.
                            If Math.Abs(totdv) > 0 Then
                                ri.pm3_ver_fs(icas, ises, ipm, iveg, Math.Abs(capa / totdv))
                                If Math.Abs(totdv) > Math.Abs(capa) Then
                                    ri.pm3_ver_ok(icas, ises, ipm, TipoVerificaPalo.GeoCedimentoVerticale, RisultatoVerificaPalo.NonSuperata)
                                Else
                                    ri.pm3_ver_ok(icas, ises, ipm, TipoVerificaPalo.GeoCedimentoVerticale, RisultatoVerificaPalo.Superata)
                                End If
                            Else
                                ri.pm3_ver_fs(icas, ises, ipm, iveg, Double.PositiveInfinity)
                                ri.pm3_ver_ok(icas, ises, ipm, TipoVerificaPalo.GeoCedimentoVerticale, RisultatoVerificaPalo.Superata)
                            End If
                        End If

                    Next ises

                End If
            Next

        Next


        ' ritorno ok
        Return True

    End Function

    ''' <summary>
    ''' Verifiche strutturali usuali di spostamento e compressione
    ''' </summary>
    ''' <remarks>Da chiamarsi dopo il calcolo dei dati ad un terreno libero (a meno degli effetti della combinazione eccezionale)</remarks>
    Private Function veri_strutturali_pl_(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal ies As IMsgEsecuzione) As Boolean

        ' messaggio iniziale
        ies.MsgAscoltatore.Messaggio("Verifiche strutturali.", Msg.TipoMessaggio.Azione)

        ' ciclo su tutti i punti maglia
        For ipm As Integer = 0 To db.pm2_nro - 1
            ' Writes horizontal-displacement and critical-load checks for each mesh point, case
            ' and section. The pile weight and action factors are read once per point or case and
            ' reused for every section. The function always returns True.
            ies.MsgAscoltatore.Messaggio(String.Format(" - Punto maglia {0} di {1}.", ipm + 1, db.pm2_nro), Msg.TipoMessaggio.Azione)

            ' peso specifico
            Dim g As Double = db.tp3_peso_(db.pm2_tpa(ipm), db.pm2_ipa(ipm), False)

            ' ciclo sulle combinazioni
            For icas As Integer = 0 To db.cc2_nro - 1
                ' The action factors are used only for the self-weight term in the critical-load
                ' check.
                Dim inf As Geo.FsAzioni = db.cc3_por_fsazioni_(icas)

                ' verifiche SLE di spostamento orizzontale
                Dim iveg As Integer = ri.pm3_ver_ind_(icas, ipm, TipoVerificaPalo.StrSpostamentoOrizzontale)
                If iveg >= 0 Then
                    ' The same cedimento_max_ limit used for vertical settlement serves here as
                    ' the limit on horizontal displacement.
                    Dim cmx As Double = cedimento_max_(db, ipm, icas)

                    ' ciclo sulle sezioni
                    For ises As Integer = 0 To db.cc2_nses(icas) - 1

                        ' calcolo valore di progetto dello spostamento
                        Dim txs As Double = ri.sp3_tpTx_(icas, ises, ipm)
                        Dim tys As Double = ri.sp3_tpTy_(icas, ises, ipm)
                        ' The components are stored in dv1 and dv2, and their vector length is the
                        ' demand: Tx = 0.006 and Ty = 0.008 give 0.01; with cmx = 0.02 this gives
                        ' fs 2 and the check passes.
                        Dim tps As Double = Math.Sqrt(txs * txs + tys * tys)

                        ' memorizza il valore
                        ri.pm3_ver_rd(icas, ises, ipm, iveg, cmx)
                        ri.pm3_ver_dv1(icas, ises, ipm, iveg, txs)
                        ri.pm3_ver_dv2(icas, ises, ipm, iveg, tys)
                        If Double.IsInfinity(tps) Then
                            ' solo gli spostamenti imprecisi sono infiniti
                            ri.pm3_ver_sd(icas, ises, ipm, iveg, Double.PositiveInfinity)
                            ri.pm3_ver_fs(icas, ises, ipm, iveg, 0)
                            ri.pm3_ver_ok(icas, ises, ipm, TipoVerificaPalo.StrSpostamentoOrizzontale, RisultatoVerificaPalo.NonSuperata)
                        Else
                            ri.pm3_ver_sd(icas, ises, ipm, iveg, tps)
                            ' Zero displacement passes with fs +Infinity, which avoids dividing by
                            ' zero.
                            If tps > 0 Then
                                ri.pm3_ver_fs(icas, ises, ipm, iveg, cmx / tps)
                                If tps > cmx Then
                                    ri.pm3_ver_ok(icas, ises, ipm, TipoVerificaPalo.StrSpostamentoOrizzontale, RisultatoVerificaPalo.NonSuperata)
                                Else
                                    ri.pm3_ver_ok(icas, ises, ipm, TipoVerificaPalo.StrSpostamentoOrizzontale, RisultatoVerificaPalo.Superata)
                                End If
                            Else
                                ri.pm3_ver_fs(icas, ises, ipm, iveg, Double.PositiveInfinity)
                                ri.pm3_ver_ok(icas, ises, ipm, TipoVerificaPalo.StrSpostamentoOrizzontale, RisultatoVerificaPalo.Superata)
                            End If
                        End If

                    Next ises

                End If

                ' verifiche SLE di carico critico
                iveg = ri.pm3_ver_ind_(icas, ipm, TipoVerificaPalo.StrCaricoCritico)
                If iveg >= 0 Then
                    ' rilevazione dati utilizzati per calcolare il carico critico
                    Dim ccr As Double = 0
                    ' ccr is computed only for the Timoshenko method and only when the point has a
                    ' typology index; in every other case it stays 0, so any compressed section
                    ' below fails with fs 0.
                    Select Case db.vv2_ccr_mcal
                        Case MCalCaricoCritico.Timoshenko
                            If ri.pm2_itp(ipm) >= 0 Then
                                ' altri dati utili per il calcolo del carico critico
                                Dim ksi As Double = ri.tp3_por_Kso_(icas, ri.pm2_itp(ipm))

                                ' il diametro è funzione della quota quindi va preso quello medio
                                Dim dme As Double
                                Dim As_ As Double, Ar_ As Double, J_ As Double, W_ As Double
                                ' Uses averaged section properties and the mean diameter because
                                ' the diameter changes along the pile.
                                dati_elasez_medi_palo(db, db.pm2_tpa(ipm), db.pm2_ipa(ipm), As_, Ar_, J_, W_)
                                dme = db.tp3_diametro_med_(db.pm2_tpa(ipm), db.pm2_ipa(ipm), False)

                                Dim l As Double = db.tp3_lunghezza_str_(db.pm2_tpa(ipm), db.pm2_ipa(ipm))

                                ' coefficienti intermedi della formula 2.30 (non tutti)
                                Dim kb As Double = ksi * dme * l ^ 4 / (Math.PI ^ 4 * As_ * J_)
                                Dim lb As Double = Math.Sqrt(kb)
                                Dim ky As Double = Math.PI ^ 2 * As_ * J_ / l ^ 2

                                ccr = 2 * lb * ky / db.vv2_ccr_fspk
                            End If
                    End Select

                    ' ciclo sulle sezioni
                    For ises As Integer = 0 To db.cc2_nses(icas) - 1

                        ' inizializza i valori
                        ri.pm3_ver_rd(icas, ises, ipm, iveg, 0)
                        ri.pm3_ver_sd(icas, ises, ipm, iveg, 0)
                        ri.pm3_ver_fs(icas, ises, ipm, iveg, Double.PositiveInfinity)

                        ' recupera il valore dello sforzo normale
                        Dim nzc As Double = ri.pm3_soll_Nz_(icas, ises, ipm)

                        ' se richiesto, sottrae il peso proprio del palo
                        ri.pm3_ver_dv1(icas, ises, ipm, iveg, 0)
                        If g_dp.ParGlo(2).ParBoolean(0) Then
                            Dim nzp As Double
                            Dim nzn As Double
                            Dim tpg As Double
                            soll_da_glob_a_palo_nz(g, db.pm2_teta(ipm), nzp, nzn)
                            tpg = peso_proprio_palo_(nzn, inf, nzc)
                            ri.pm3_ver_dv1(icas, ises, ipm, iveg, tpg)
                            nzc -= tpg
                        End If

                        ' valuta il risultato
                        If nzc < 0 Then
                            ' Only compression (negative nzc) is checked against the critical
                            ' load. With ccr = 50, nzc = -40 gives fs 1.25 and passes; nzc = -60
                            ' fails because -60 < -50.
                            ri.pm3_ver_rd(icas, ises, ipm, iveg, ccr)
                            ri.pm3_ver_sd(icas, ises, ipm, iveg, -nzc)
                            ri.pm3_ver_fs(icas, ises, ipm, iveg, Math.Abs(ccr / nzc))
                            If nzc < -ccr Then
                                ri.pm3_ver_ok(icas, ises, ipm, TipoVerificaPalo.StrCaricoCritico, RisultatoVerificaPalo.NonSuperata)
                            Else
                                ri.pm3_ver_ok(icas, ises, ipm, TipoVerificaPalo.StrCaricoCritico, RisultatoVerificaPalo.Superata)
                            End If
                        Else
                            ' Tension or zero force passes and keeps the initial values rd 0, sd 0
                            ' and fs +Infinity.
                            ri.pm3_ver_ok(icas, ises, ipm, TipoVerificaPalo.StrCaricoCritico, RisultatoVerificaPalo.Superata)
                        End If

                    Next ises

                End If

            Next icas
        Next ipm

        ' ritorno ok
        Return True

    End Function

    ''' <summary>
    ''' Verifiche strutturali lungo il fusto
    ''' </summary>
    ''' <remarks>Da chiamarsi dopo il calcolo dei dati ad un terreno libero o con pipping</remarks>
    Private Function veri_strutturali_fus_(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal ies As IMsgEsecuzione) As Boolean

        ' messaggio iniziale
        ies.MsgAscoltatore.Messaggio("Verifiche strutturali lungo il fusto.", Msg.TipoMessaggio.Azione)

        ' ciclo per tipologia
        For itp As Integer = 0 To ri.tp2_nro - 1

            ' controlla che abbia dei pm associati
            Dim ipm As Integer = ri.tp2_ipm(itp)
            ' A typology without an associated mesh point stops the whole function at once and
            ' returns False, so the typologies after it are not processed.
            If ipm < 0 Then
                ies.ErrAscoltatore.Errore(String.Format(" - Tipologia {0} non definita.", itp + 1), OmniaIS.Err.LivelloErrore.Messaggio)
                Return False
            End If

            ' messaggio
            ies.MsgAscoltatore.Messaggio(String.Format(" - Tipologia {0} di {1} ({2}).", itp + 1, ri.tp2_nro, db.tp3_nome_palo_(db.pm2_tpa(ipm), db.pm2_ipa(ipm), True, True)), Msg.TipoMessaggio.Azione)

            ' ciclo su tutte le combinazioni
            Dim lpm As Integer() = ri.tp3_lista_pm_(db, itp)
            ' When the global flag is set, the cases run through Parallel.For on one shared
            ' PrxVerificheStruTipoCaso instance, so Esegui may run on several threads at once for
            ' different icas. Parallel.For returns only after every case has finished.
            If g_dp.ParGlo(0).ParBoolean(14) Then
                Dim pxpc As New PrxVerificheStruTipoCaso(db, ri, itp, lpm, ies)
                Parallel.For(0, db.cc2_nro, AddressOf pxpc.Esegui)
            Else
                ' In the sequential path, each case gets its own PrxVerificheStruTipoCaso built
                ' from the same arguments, and the cases run in index order.
                For icas As Integer = 0 To db.cc2_nro - 1
                    Dim pxvs As New PrxVerificheStruTipoCaso(db, ri, itp, lpm, ies)
                    pxvs.Esegui(icas)
                Next icas
            End If

        Next itp

        ' ritorno ok
        Return True

    End Function
End Module
