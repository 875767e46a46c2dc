' Fills a DBPalificate pile-foundation model from one of three sources: the result files of a 3D
' structural model, read through LegStr, LegVin, LegCas, LegRea and legSpe from the working
' directory, or an XML export of a retaining wall or of pile caps. ProcessaRigaComando picks the
' importer from the fileinp value of the command data. Each importer checks its input and clears
' db with db3_db_azzera only after those checks pass. It then writes pile types, mesh points,
' sections, soil data, predefined sheets, code parameters and load cases. Errors go to an
' IErrAscoltatore as blocking errors and return False.
Imports p_leggi3D
Imports OmniaIS

Module ImportaEsporta

    ''' <summary>
    ''' Gestisce l'importazione automatica e per riga di comando.
    ''' </summary>
    ''' <param name="db"></param>
    ''' <returns>True=eseguita, False=annullata o errore.</returns>
    ''' <remarks></remarks>
    Friend Function ProcessaRigaComando(ByVal db As DBPalificate) As Boolean

        Dim er As OmniaIS.IErrAscoltatore
        Dim nf As String = String.Empty


        ' The listener shows errors in message boxes; it is created once here and handed to
        ' whichever importer runs, so every blocking error of the automatic import reaches the
        ' user the same way.
        er = New OmniaIS.AppMsgMessageBox

        ' The fileinp value is looked up in g_dp.DatiCmd with '=' as separator; when it cannot be
        ' extracted there is nothing to import, and True is returned so the caller goes on as
        ' after a normal start.
        If Not OmniaIS03.FunzioniBanali.EstraiStringaDaTesto(g_dp.DatiCmd, "fileinp", nf, "=") Then Return True

        ' The three recognised names are compared ignoring case. Any other name also ends in the
        ' final True without importing anything, so an unrecognised file is not reported as an
        ' error here.
        If String.Compare(nf, "obtero_3d.tmp", True) = 0 Then

            Return ImportaDaDolmen(db, nf, er)

        ElseIf String.Compare(nf, "obtero_mr.tmp", True) = 0 Then

            ' The wall and pile-cap importers receive False for all three include flags, so SPT
            ' data and stratigraphy come from the exported file instead of the local defaults; for
            ' the wall import this also means no CPT is loaded, because that importer takes CPT
            ' only from the local default.
            Return ImportaDaISMuri(db, nf, False, False, False, er)

        ElseIf String.Compare(nf, "obtero_pt.tmp", True) = 0 Then

            Return ImportaDaISPlinti(db, nf, False, False, False, er)

        End If

        Return True

    End Function

    ''' <summary>
    ''' Importa da DolmenWin secondo le istruzioni contenute nel file temporaneo.
    ''' </summary>
    ''' <param name="db"></param>
    ''' <param name="nf">Nome del file da importare.</param>
    ''' <param name="eer"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ImportaDaDolmen(ByVal db As DBPalificate, ByVal nf As String, ByVal eer As OmniaIS.IErrAscoltatore) As Boolean

        Dim vet() As Integer
        Dim riga As String = String.Empty
        Dim valore As String = String.Empty
        Dim versione As String = String.Empty

        ' vet is a scratch buffer passed to every RecordFileDati call below; its contents are not
        ' read afterwards.
        ReDim vet(10)

        ' The name must be the fixed temporary name, compared lowercased; it is then resolved
        ' against g_dp.DirProgra, while the model files read later by the Leg* readers come from
        ' g_dp.DirLavoro.
        If nf.ToLower() <> "obtero_3d.tmp" Then
            eer.Errore("Parametro filinp non corretto: " & nf & ".", OmniaIS.Err.LivelloErrore.bloccante_palificate)
            Return False
        Else
            nf = g_dp.DirProgra & System.IO.Path.DirectorySeparatorChar & nf
        End If

        ' Existence is checked before demo mode, so a missing file is reported as missing even
        ' when demo mode is active; in demo mode nothing is imported and db is not touched.
        If Not System.IO.File.Exists(nf) Then
            eer.Errore("Parametro filinp inesistente: " & nf & ".", OmniaIS.Err.LivelloErrore.bloccante_palificate)
            Return False
        ElseIf g_dp.DemoAttiva = True Then
            eer.Errore("Operazione non eseguibile in modalità DEMO.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
            Return False
        End If

        ' Opening has its own Try so a failure there needs no Close; from the next block on, every
        ' exit path closes and disposes sr explicitly before returning.
        Dim sr As System.IO.StreamReader
        Try
            sr = System.IO.File.OpenText(nf)
        Catch ex As Exception
            eer.Errore(ex.Message, OmniaIS.Err.LivelloErrore.bloccante_palificate)
            Return False
        End Try

        Try
            ' The first line must be a valid data-file header as judged by VersioneFileDati; an
            ' empty file makes riga Nothing and is rejected here.
            riga = sr.ReadLine()
            If Not OmniaIS03.FunzioniBanali.VersioneFileDati(riga, valore, versione) Then
                eer.Errore("Riga di intestazione non corretta.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                sr.Close()
                sr.Dispose()
                Return False
            End If
            riga = sr.ReadLine()
            ' The second line selects the procedure through its CosaFare record. Only
            ' ProgettaExNovo imports anything; EditaEsistente and AggiornaSollecitazioni close the
            ' reader and return False, and any other value falls through to the final True.
            If Not OmniaIS03.FunzioniBanali.RecordFileDati(riga, "CosaFare", valore, vet) Then
                eer.Errore("Riga di selezione procedura mancante.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                sr.Close()
                sr.Dispose()
                Return False
            End If
            If String.Compare(valore, "ProgettaExNovo", True) = 0 Then
                riga = sr.ReadLine()
                ' The Origine record chooses between a list of model nodes (Nodi) and a shell
                ' group (Platea); any other origin leaves the inner If and the function ends with
                ' True without changing db.
                If Not OmniaIS03.FunzioniBanali.RecordFileDati(riga, "Origine", valore, vet) Then
                    eer.Errore("Riga di selezione origine dati mancante.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                    sr.Close()
                    sr.Dispose()
                    Return False
                End If
                Dim lnod As List(Of Integer)
                Dim nnod As Integer
                Dim esito As Boolean
                Dim nod As Integer
                If String.Compare(valore, "Nodi", True) = 0 Then
                    riga = sr.ReadLine()
                    nnod = 0
                    If OmniaIS03.FunzioniBanali.RecordFileDati(riga, "numero_nodi", valore, vet) AndAlso Not Integer.TryParse(valore, nnod) Then
                        nnod = -1
                    End If
                    lnod = New List(Of Integer)
                    ' Every remaining line is scanned until end of file; only nomenodo_nod records
                    ' whose value parses as an integer add a node name, other lines are ignored
                    ' without error, so duplicates and unknown names reach ImportaDaDolmenVincoli,
                    ' which drops them.
                    Do While sr.Peek() <> -1
                        riga = sr.ReadLine()
                        If OmniaIS03.FunzioniBanali.RecordFileDati(riga, "nomenodo_nod", valore, vet) Then
                            nod = 0
                            If Integer.TryParse(valore, nod) Then lnod.Add(nod)
                        End If
                    Loop
                    ' The order matters: ImportaDaDolmenVincoli clears db and creates mesh points
                    ' carrying the model node names, then ImportaDaDolmenCasi sets the approach
                    ' and matches reactions to those names. Each step runs only if the previous
                    ' one returned True, and the first False is returned as is.
                    esito = ImportaDaDolmenVincoli(db, lnod, True, True, True, eer)
                    If esito Then esito = ImportaDaDolmenCasi(db, eer)
                    If esito Then esito = ImportaDaDolmenDatiSismici(db, eer)
                    sr.Close()
                    sr.Dispose()
                    Return esito
                ElseIf String.Compare(valore, "Platea", True) = 0 Then
                    riga = sr.ReadLine()
                    Dim idmg As Integer = -1
                    ' idmg stays -1 when the id_elemento record is missing, and is forced to -1
                    ' when its value is not an integer; ImportaDaDolmenMacroguscio rejects any
                    ' negative ID before reading files.
                    If OmniaIS03.FunzioniBanali.RecordFileDati(riga, "id_elemento", valore, vet) AndAlso Not Integer.TryParse(valore, idmg) Then
                        idmg = -1
                    End If
                    Dim esmg As Boolean = ImportaDaDolmenMacroguscio(db, idmg, True, True, True, eer)
                    If esmg Then esmg = ImportaDaDolmenCasi(db, eer)
                    If esmg Then esmg = ImportaDaDolmenDatiSismici(db, eer)
                    sr.Close()
                    sr.Dispose()
                    Return esmg
                End If
            ElseIf String.Compare(valore, "EditaEsistente", True) = 0 Then
                sr.Close()
                sr.Dispose()
                Return False
            ElseIf String.Compare(valore, "AggiornaSollecitazioni", True) = 0 Then
                sr.Close()
                sr.Dispose()
                Return False
            End If
        Catch ex As Exception
            eer.Errore(ex.Message, OmniaIS.Err.LivelloErrore.bloccante_palificate)
            sr.Close()
            sr.Dispose()
            Return False
        End Try

        sr.Close()
        sr.Dispose()
        Return True

    End Function

    ''' <summary>
    ''' Importa i casi di sollecitazioni da DolmenWin (+ eventuali casi sismici).
    ''' </summary>
    ''' <param name="db"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function ImportaDaDolmenCasi(ByVal db As DBPalificate, ByVal eer As OmniaIS.IErrAscoltatore) As Boolean

        Dim f As LegCas
        Dim mess As Integer = 0
        Dim ic() As Integer

        ' Apertura e lettura file
        f = New LegCas
        ' legcas reads the cases file from the working directory with an empty name; as with every
        ' Leg* reader in this module, mess still 0 afterwards means the read failed.
        Call f.legcas(g_dp.DirLavoro, "", mess)
        If mess = 0 Then
            eer.Errore("Impossibile leggere il file casi di DolmenWin.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
            Return False
        End If

        ' Normativa e parametri
        Call db.vv3_predef_liquefazione()
        Call db.vv3_predef_caricocritico()
        Call db.vv3_predef_intcinematica()
        db.no2_norma = NormativaUtilizzata.NTC08
        ' approccio_cas 1 or 2 is taken as is. Any other value defaults to Approccio2 and switches
        ' to Approccio1 only if the model has at least one slu_geo case; e.g. approccio_cas 0 with
        ' two slu_geo cases gives Approccio1. It must be set before LeggiDaDolmenSollecitazioni,
        ' which imports slu_geo cases only under Approccio1.
        Select Case f.approccio_cas
            Case 1 : db.no2_n08_appr = ApproccioNTC08.Approccio1
            Case 2 : db.no2_n08_appr = ApproccioNTC08.Approccio2
            Case Else
                db.no2_n08_appr = ApproccioNTC08.Approccio2
                ic = EstPLeggi3D.Dol3dListaCasiDaTipo("slu_geo", f)
                If Not ic Is Nothing AndAlso ic.Length > 0 Then db.no2_n08_appr = ApproccioNTC08.Approccio1
        End Select
        Call db.no3_ntc08_predef_coef()
        ' One material of each kind is kept, at index 0: each count is set to 1 before the predef
        ' call fills that slot.
        db.no2_n08_cls_nro = 1
        Call db.no3_ntc08_predef_cls(0)
        db.no2_n08_bar_nro = 1
        Call db.no3_ntc08_predef_bar(0)
        db.no2_n08_acc_nro = 1
        Call db.no3_ntc08_predef_acc(0)
        Call db.no3_ntc08_predef_altro()
        Call db.wz3_predef_0()
        Call db.wz3_predef_1()
        ' Forces are attached to mesh points and cc2_nro is zeroed so case numbering restarts;
        ' LeggiDaDolmenSollecitazioni also empties the cases itself.
        db.cc2_orso = OrigineSollecitazioni.PuntiMaglia
        db.cc2_nro = 0

        Return LeggiDaDolmenSollecitazioni(db, eer, f)

    End Function

    ''' <summary>
    ''' Aggiorna i casi di sollecitazioni già importati da DolmenWin.
    ''' </summary>
    ''' <param name="db"></param>
    ''' <param name="eer"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function AggiornaDaDolmenCasi(ByVal db As DBPalificate, ByVal eer As OmniaIS.IErrAscoltatore) As Boolean

        Dim f As LegCas
        Dim mess As Integer = 0

        ' Apertura e lettura file
        f = New LegCas
        ' Unlike ImportaDaDolmenCasi, no code setting and no approach are touched: the approach
        ' already stored in db decides whether slu_geo cases are reloaded, and the existing mesh
        ' points with their node names receive the new reactions.
        Call f.legcas(g_dp.DirLavoro, "", mess)
        If mess = 0 Then
            eer.Errore("Impossibile leggere il file casi di DolmenWin.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
            Return False
        End If

        Return LeggiDaDolmenSollecitazioni(db, eer, f)

    End Function

    ''' <summary>
    ''' Proc. generica per importare dal file di Dolmen le sollecitazioni.
    ''' </summary>
    ''' <param name="db"></param>
    ''' <param name="eer"></param>
    ''' <param name="lcs"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LeggiDaDolmenSollecitazioni(ByVal db As DBPalificate, ByVal eer As OmniaIS.IErrAscoltatore, _
                                                 ByVal lcs As LegCas) As Boolean

        Dim ic(), mess As Integer
        Dim k1 As Integer, k1c As Integer
        Dim k2 As Integer, k2c As Integer
        Dim k3 As Integer, k3c As Integer
        Dim k4 As Integer, k4c As Integer
        Dim k6 As Integer
        Dim des As String
        Dim fl As LegRea, pm As Integer

        ' Cerco i casi "standard"; elimino sempre tutti i casi/sestetti assegnati
        mess = 0
        ' All cases and their sextets are removed first, so db reflects only the current file.
        ' Cases are then appended in a fixed order: slu and slu_fon together, slu_geo only under
        ' Approccio1, then rara, freq, qperm; their db indexes follow that order.
        Call db.db3_svuota_casi()
        ic = EstPLeggi3D.Dol3dListaCasiDaTipo(New String() {"slu", "slu_fon"}, lcs)
        For k1 = 0 To ic.Length - 1
            '
            fl = New LegRea
            ' Each case has its own reactions file, opened by case name in the working directory.
            ' A read failure aborts with False, and the cases already appended stay in db.
            Call fl.LegRea(g_dp.DirLavoro, 1, lcs.nomcas_cas(ic(k1)), mess)
            If mess = 0 Then
                eer.Errore("Impossibile leggere le reazioni vincolari di DolmenWin.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                Return False
            End If
            '
            k1c = db.db3_aggiungi_caso(lcs.nroses_cas(ic(k1)))
            Select Case k1c
                Case 1 ' raggiunto il massimo numero di casi
                    eer.Errore("Raggiunto il numero massimo di casi.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                    Return False
                Case 2 ' raggiunto il massimo numero di sestetti
                    eer.Errore("Raggiunto il numero massimo di sestetti.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                    Return False
            End Select
            '
            des = lcs.descas_cas(ic(k1)).Trim
            ' String.Format only copies the case name into the string slot; the description is
            ' trimmed first.
            db.cc2_nome(db.cc2_nro - 1) = String.Format("{0}", lcs.nomcas_cas(ic(k1)))
            db.cc2_desc(db.cc2_nro - 1) = des
            ' The case type is SLU either way; Dol3dCasoSismico decides only the seismic flag.
            If EstPLeggi3D.Dol3dCasoSismico(ic(k1), lcs) Then
                db.cc2_tipo(db.cc2_nro - 1) = TipoCaso.SLU
                db.cc2_sism(db.cc2_nro - 1) = True
            Else
                db.cc2_tipo(db.cc2_nro - 1) = TipoCaso.SLU
                db.cc2_sism(db.cc2_nro - 1) = False
            End If
            '
            For pm = 0 To db.pm2_nro - 1
                If db.pm2_nodo3d(pm) >= 0 Then
                    Dim sll() As OmniaIS.SdcSestettoSol
                    sll = EstPLeggi3D.Dol3dCercaReazioniVincolari(db.pm2_nodo3d(pm), fl)
                    ' When the node returns as many sextets as the case has, each component is
                    ' stored with opposite sign and rounded to two decimals, e.g. a NorZ of
                    ' 123.456 becomes -123.46. Otherwise all six components of every sextet of
                    ' that point are written as 0.
                    If sll.Length = db.cc2_nses(db.cc2_nro - 1) Then
                        For k6 = 0 To db.cc2_nses(db.cc2_nro - 1) - 1
                            Call db.cc3_soll_pm_Nx(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).NorX, 2))
                            Call db.cc3_soll_pm_Ny(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).NorY, 2))
                            Call db.cc3_soll_pm_Nz(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).NorZ, 2))
                            Call db.cc3_soll_pm_Mx(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).MomX, 2))
                            Call db.cc3_soll_pm_My(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).MomY, 2))
                            Call db.cc3_soll_pm_Mz(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).MomZ, 2))
                        Next
                    Else
                        For k6 = 0 To db.cc2_nses(db.cc2_nro - 1) - 1
                            Call db.cc3_soll_pm_Nx(db.cc2_nro - 1, k6, pm, 0)
                            Call db.cc3_soll_pm_Ny(db.cc2_nro - 1, k6, pm, 0)
                            Call db.cc3_soll_pm_Nz(db.cc2_nro - 1, k6, pm, 0)
                            Call db.cc3_soll_pm_Mx(db.cc2_nro - 1, k6, pm, 0)
                            Call db.cc3_soll_pm_My(db.cc2_nro - 1, k6, pm, 0)
                            Call db.cc3_soll_pm_Mz(db.cc2_nro - 1, k6, pm, 0)
                        Next
                    End If
                End If
            Next
        Next
        ' slu_geo cases are read only under Approccio1; under Approccio2 they are not imported at
        ' all. The block repeats the steps above with type SLU_GEO, so these cases follow all SLU
        ' cases in db.
        If db.no2_n08_appr = ApproccioNTC08.Approccio1 Then
            ic = EstPLeggi3D.Dol3dListaCasiDaTipo("slu_geo", lcs)
            For k1 = 0 To ic.Length - 1
                '
                fl = New LegRea
                Call fl.LegRea(g_dp.DirLavoro, 1, lcs.nomcas_cas(ic(k1)), mess)
                If mess = 0 Then
                    eer.Errore("Impossibile leggere le reazioni vincolari di DolmenWin.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                    Return False
                End If
                '
                k1c = db.db3_aggiungi_caso(lcs.nroses_cas(ic(k1)))
                Select Case k1c
                    Case 1 ' raggiunto il massimo numero di casi
                        eer.Errore("Raggiunto il numero massimo di casi.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                        Return False
                    Case 2 ' raggiunto il massimo numero di sestetti
                        eer.Errore("Raggiunto il numero massimo di sestetti.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                        Return False
                End Select
                '
                des = lcs.descas_cas(ic(k1)).Trim
                db.cc2_nome(db.cc2_nro - 1) = String.Format("{0}", lcs.nomcas_cas(ic(k1)))
                db.cc2_desc(db.cc2_nro - 1) = des
                If EstPLeggi3D.Dol3dCasoSismico(ic(k1), lcs) Then
                    db.cc2_tipo(db.cc2_nro - 1) = TipoCaso.SLU_GEO
                    db.cc2_sism(db.cc2_nro - 1) = True
                Else
                    db.cc2_tipo(db.cc2_nro - 1) = TipoCaso.SLU_GEO
                    db.cc2_sism(db.cc2_nro - 1) = False
                End If
                '
                For pm = 0 To db.pm2_nro - 1
                    If db.pm2_nodo3d(pm) >= 0 Then
                        Dim sll() As OmniaIS.SdcSestettoSol
                        sll = EstPLeggi3D.Dol3dCercaReazioniVincolari(db.pm2_nodo3d(pm), fl)
                        If sll.Length = db.cc2_nses(db.cc2_nro - 1) Then
                            For k6 = 0 To db.cc2_nses(db.cc2_nro - 1) - 1
                                Call db.cc3_soll_pm_Nx(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).NorX, 2))
                                Call db.cc3_soll_pm_Ny(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).NorY, 2))
                                Call db.cc3_soll_pm_Nz(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).NorZ, 2))
                                Call db.cc3_soll_pm_Mx(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).MomX, 2))
                                Call db.cc3_soll_pm_My(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).MomY, 2))
                                Call db.cc3_soll_pm_Mz(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).MomZ, 2))
                            Next
                        Else
                            For k6 = 0 To db.cc2_nses(db.cc2_nro - 1) - 1
                                Call db.cc3_soll_pm_Nx(db.cc2_nro - 1, k6, pm, 0)
                                Call db.cc3_soll_pm_Ny(db.cc2_nro - 1, k6, pm, 0)
                                Call db.cc3_soll_pm_Nz(db.cc2_nro - 1, k6, pm, 0)
                                Call db.cc3_soll_pm_Mx(db.cc2_nro - 1, k6, pm, 0)
                                Call db.cc3_soll_pm_My(db.cc2_nro - 1, k6, pm, 0)
                                Call db.cc3_soll_pm_Mz(db.cc2_nro - 1, k6, pm, 0)
                            Next
                        End If
                    End If
                Next
            Next
        End If
        ' Rara cases are never flagged seismic, whatever the model says, and the same holds for
        ' the freq and qperm cases that follow.
        ic = EstPLeggi3D.Dol3dListaCasiDaTipo("rara", lcs)
        For k2 = 0 To ic.Length - 1
            '
            fl = New LegRea
            Call fl.LegRea(g_dp.DirLavoro, 1, lcs.nomcas_cas(ic(k2)), mess)
            If mess = 0 Then
                eer.Errore("Impossibile leggere le reazioni vincolari di DolmenWin.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                Return False
            End If
            '
            k2c = db.db3_aggiungi_caso(lcs.nroses_cas(ic(k2)))
            Select Case k2c
                Case 1 ' raggiunto il massimo numero di casi
                    eer.Errore("Raggiunto il numero massimo di casi.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                    Return False
                Case 2 ' raggiunto il massimo numero di sestetti
                    eer.Errore("Raggiunto il numero massimo di sestetti.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                    Return False
            End Select
            '
            des = lcs.descas_cas(ic(k2)).Trim
            db.cc2_nome(db.cc2_nro - 1) = String.Format("{0}", lcs.nomcas_cas(ic(k2)))
            db.cc2_desc(db.cc2_nro - 1) = des
            db.cc2_tipo(db.cc2_nro - 1) = TipoCaso.Rara
            db.cc2_sism(db.cc2_nro - 1) = False
            '
            For pm = 0 To db.pm2_nro - 1
                If db.pm2_nodo3d(pm) >= 0 Then
                    Dim sll() As OmniaIS.SdcSestettoSol
                    sll = EstPLeggi3D.Dol3dCercaReazioniVincolari(db.pm2_nodo3d(pm), fl)
                    If sll.Length = db.cc2_nses(db.cc2_nro - 1) Then
                        For k6 = 0 To db.cc2_nses(db.cc2_nro - 1) - 1
                            Call db.cc3_soll_pm_Nx(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).NorX, 2))
                            Call db.cc3_soll_pm_Ny(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).NorY, 2))
                            Call db.cc3_soll_pm_Nz(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).NorZ, 2))
                            Call db.cc3_soll_pm_Mx(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).MomX, 2))
                            Call db.cc3_soll_pm_My(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).MomY, 2))
                            Call db.cc3_soll_pm_Mz(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).MomZ, 2))
                        Next
                    Else
                        For k6 = 0 To db.cc2_nses(db.cc2_nro - 1) - 1
                            Call db.cc3_soll_pm_Nx(db.cc2_nro - 1, k6, pm, 0)
                            Call db.cc3_soll_pm_Ny(db.cc2_nro - 1, k6, pm, 0)
                            Call db.cc3_soll_pm_Nz(db.cc2_nro - 1, k6, pm, 0)
                            Call db.cc3_soll_pm_Mx(db.cc2_nro - 1, k6, pm, 0)
                            Call db.cc3_soll_pm_My(db.cc2_nro - 1, k6, pm, 0)
                            Call db.cc3_soll_pm_Mz(db.cc2_nro - 1, k6, pm, 0)
                        Next
                    End If
                End If
            Next
        Next
        ic = EstPLeggi3D.Dol3dListaCasiDaTipo("freq", lcs)
        For k3 = 0 To ic.Length - 1
            '
            fl = New LegRea
            Call fl.LegRea(g_dp.DirLavoro, 1, lcs.nomcas_cas(ic(k3)), mess)
            If mess = 0 Then
                eer.Errore("Impossibile leggere le reazioni vincolari di DolmenWin.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                Return False
            End If
            '
            k3c = db.db3_aggiungi_caso(lcs.nroses_cas(ic(k3)))
            Select Case k3c
                Case 1 ' raggiunto il massimo numero di casi
                    eer.Errore("Raggiunto il numero massimo di casi.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                    Return False
                Case 2 ' raggiunto il massimo numero di sestetti
                    eer.Errore("Raggiunto il numero massimo di sestetti.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                    Return False
            End Select
            '
            des = lcs.descas_cas(ic(k3)).Trim
            db.cc2_nome(db.cc2_nro - 1) = String.Format("{0}", lcs.nomcas_cas(ic(k3)))
            db.cc2_desc(db.cc2_nro - 1) = des
            db.cc2_tipo(db.cc2_nro - 1) = TipoCaso.Frequente
            db.cc2_sism(db.cc2_nro - 1) = False
            '
            For pm = 0 To db.pm2_nro - 1
                If db.pm2_nodo3d(pm) >= 0 Then
                    Dim sll() As OmniaIS.SdcSestettoSol
                    sll = EstPLeggi3D.Dol3dCercaReazioniVincolari(db.pm2_nodo3d(pm), fl)
                    If sll.Length = db.cc2_nses(db.cc2_nro - 1) Then
                        For k6 = 0 To db.cc2_nses(db.cc2_nro - 1) - 1
                            Call db.cc3_soll_pm_Nx(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).NorX, 2))
                            Call db.cc3_soll_pm_Ny(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).NorY, 2))
                            Call db.cc3_soll_pm_Nz(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).NorZ, 2))
                            Call db.cc3_soll_pm_Mx(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).MomX, 2))
                            Call db.cc3_soll_pm_My(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).MomY, 2))
                            Call db.cc3_soll_pm_Mz(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).MomZ, 2))
                        Next
                    Else
                        For k6 = 0 To db.cc2_nses(db.cc2_nro - 1) - 1
                            Call db.cc3_soll_pm_Nx(db.cc2_nro - 1, k6, pm, 0)
                            Call db.cc3_soll_pm_Ny(db.cc2_nro - 1, k6, pm, 0)
                            Call db.cc3_soll_pm_Nz(db.cc2_nro - 1, k6, pm, 0)
                            Call db.cc3_soll_pm_Mx(db.cc2_nro - 1, k6, pm, 0)
                            Call db.cc3_soll_pm_My(db.cc2_nro - 1, k6, pm, 0)
                            Call db.cc3_soll_pm_Mz(db.cc2_nro - 1, k6, pm, 0)
                        Next
                    End If
                End If
            Next
        Next
        ' qperm cases come last, so they take the highest case indexes.
        ic = EstPLeggi3D.Dol3dListaCasiDaTipo("qperm", lcs)
        For k4 = 0 To ic.Length - 1
            '
            fl = New LegRea
            Call fl.LegRea(g_dp.DirLavoro, 1, lcs.nomcas_cas(ic(k4)), mess)
            If mess = 0 Then
                eer.Errore("Impossibile leggere le reazioni vincolari di DolmenWin.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                Return False
            End If
            '
            k4c = db.db3_aggiungi_caso(lcs.nroses_cas(ic(k4)))
            Select Case k4c
                Case 1 ' raggiunto il massimo numero di casi
                    eer.Errore("Raggiunto il numero massimo di casi.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                    Return False
                Case 2 ' raggiunto il massimo numero di sestetti
                    eer.Errore("Raggiunto il numero massimo di sestetti.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                    Return False
            End Select
            '
            des = lcs.descas_cas(ic(k4)).Trim
            db.cc2_nome(db.cc2_nro - 1) = String.Format("{0}", lcs.nomcas_cas(ic(k4)))
            db.cc2_desc(db.cc2_nro - 1) = des
            db.cc2_tipo(db.cc2_nro - 1) = TipoCaso.Quasi_Permamente
            db.cc2_sism(db.cc2_nro - 1) = False
            '
            For pm = 0 To db.pm2_nro - 1
                If db.pm2_nodo3d(pm) >= 0 Then
                    Dim sll() As OmniaIS.SdcSestettoSol
                    sll = EstPLeggi3D.Dol3dCercaReazioniVincolari(db.pm2_nodo3d(pm), fl)
                    If sll.Length = db.cc2_nses(db.cc2_nro - 1) Then
                        For k6 = 0 To db.cc2_nses(db.cc2_nro - 1) - 1
                            Call db.cc3_soll_pm_Nx(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).NorX, 2))
                            Call db.cc3_soll_pm_Ny(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).NorY, 2))
                            Call db.cc3_soll_pm_Nz(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).NorZ, 2))
                            Call db.cc3_soll_pm_Mx(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).MomX, 2))
                            Call db.cc3_soll_pm_My(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).MomY, 2))
                            Call db.cc3_soll_pm_Mz(db.cc2_nro - 1, k6, pm, -Math.Round(sll(k6).MomZ, 2))
                        Next
                    Else
                        For k6 = 0 To db.cc2_nses(db.cc2_nro - 1) - 1
                            Call db.cc3_soll_pm_Nx(db.cc2_nro - 1, k6, pm, 0)
                            Call db.cc3_soll_pm_Ny(db.cc2_nro - 1, k6, pm, 0)
                            Call db.cc3_soll_pm_Nz(db.cc2_nro - 1, k6, pm, 0)
                            Call db.cc3_soll_pm_Mx(db.cc2_nro - 1, k6, pm, 0)
                            Call db.cc3_soll_pm_My(db.cc2_nro - 1, k6, pm, 0)
                            Call db.cc3_soll_pm_Mz(db.cc2_nro - 1, k6, pm, 0)
                        Next
                    End If
                End If
            Next
        Next

        ' True also when the model has no case of any listed type, which leaves db with no cases
        ' at all.
        Return True

    End Function

    ''' <summary>
    ''' Legge i dati sismici assegnati in DolmenWin.
    ''' </summary>
    ''' <param name="db"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function ImportaDaDolmenDatiSismici(ByVal db As DBPalificate, ByVal eer As OmniaIS.IErrAscoltatore) As Boolean

        Dim fs As LegStr
        Dim mess As Integer = 0

        ' Apertura e lettura file
        fs = New LegStr
        ' mess 0 after legstr means the structure file could not be read; nothing in db has been
        ' changed at that point.
        Call fs.legstr(g_dp.DirLavoro, "struttur.str", mess, 1, 0)
        If mess = 0 Then
            eer.Errore("Impossibile leggere i dati sismici di DolmenWin.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
            Return False
        End If

        ' Normativa e parametri
        Call db.no3_ntc08_predef_sisma()
        db.no2_n08_sism_loc = fs.m3d_s8_localita
        db.no2_n08_sism_lat = fs.m3d_s8_latitudine
        db.no2_n08_sism_lon = fs.m3d_s8_longitudine
        db.no2_n08_sism_vn = fs.m3d_s8_VN
        db.no2_n08_sism_cu = OmniaIS.NorNTC14gen08.ClasseDUso.cu_2
        ' The topographic category comes from exact Double equality on m3d_s8_ST: 1.0, 1.2 and 1.4
        ' give T1, T2 and T4, anything else (e.g. 1.3 or 1.19) gives nessuna. No value yields T3
        ' on this path.
        If fs.m3d_s8_ST = 1.0 Then
            db.no2_n08_sism_ct = OmniaIS.NorNTC14gen08.CategoriaTopografica.ct_t1
        ElseIf fs.m3d_s8_ST = 1.2 Then
            db.no2_n08_sism_ct = OmniaIS.NorNTC14gen08.CategoriaTopografica.ct_t2
        ElseIf fs.m3d_s8_ST = 1.4 Then
            db.no2_n08_sism_ct = OmniaIS.NorNTC14gen08.CategoriaTopografica.ct_t4
        Else
            db.no2_n08_sism_ct = OmniaIS.NorNTC14gen08.CategoriaTopografica.nessuna
        End If
        ' Soil letters A to E select the matching category; any other character, lowercase letters
        ' included, gives nessuna.
        Select Case fs.m3d_s8_suolo
            Case "A"c : db.no2_n08_sism_cs = OmniaIS.NorNTC14gen08.CategoriaSottosuolo.cs_A
            Case "B"c : db.no2_n08_sism_cs = OmniaIS.NorNTC14gen08.CategoriaSottosuolo.cs_B
            Case "C"c : db.no2_n08_sism_cs = OmniaIS.NorNTC14gen08.CategoriaSottosuolo.cs_C
            Case "D"c : db.no2_n08_sism_cs = OmniaIS.NorNTC14gen08.CategoriaSottosuolo.cs_D
            Case "E"c : db.no2_n08_sism_cs = OmniaIS.NorNTC14gen08.CategoriaSottosuolo.cs_E
            Case Else : db.no2_n08_sism_cs = OmniaIS.NorNTC14gen08.CategoriaSottosuolo.nessuna
        End Select
        ' m3d_s8_PVRprogetto exactly 10 gives SLV and exactly 5 gives SLC, anything else nessuno;
        ' the serviceability type below uses the same exact matching with 81 for SLO and 63 for
        ' SLD.
        If fs.m3d_s8_PVRprogetto = 10.0 Then
            db.no2_n08_sism_slu_tsl = OmniaIS.NorNTC14gen08.TipoSLUSismico.slu_slv
        ElseIf fs.m3d_s8_PVRprogetto = 5.0 Then
            db.no2_n08_sism_slu_tsl = OmniaIS.NorNTC14gen08.TipoSLUSismico.slu_slc
        Else
            db.no2_n08_sism_slu_tsl = OmniaIS.NorNTC14gen08.TipoSLUSismico.nessuno
        End If
        db.no2_n08_sism_slu_f0 = fs.m3d_s8_F0_progetto
        ' ag is read in m/s² and stored in cm/s², e.g. 2.45 becomes 245; the serviceability ag
        ' below is converted the same way.
        db.no2_n08_sism_slu_ag = UMis.ConvertiAccelerazione(fs.m3d_s8_ag_progetto, UMis.UnitaAccelerazione.m_s2, OmniaIS.UMis.UnitaAccelerazione.cm_s2)
        If fs.m3d_s8_PVResercizio = 81.0 Then
            db.no2_n08_sism_sle_tsl = OmniaIS.NorNTC14gen08.TipoSLESismico.sle_slo
        ElseIf fs.m3d_s8_PVResercizio = 63.0 Then
            db.no2_n08_sism_sle_tsl = OmniaIS.NorNTC14gen08.TipoSLESismico.sle_sld
        Else
            db.no2_n08_sism_sle_tsl = OmniaIS.NorNTC14gen08.TipoSLESismico.nessuno
        End If
        db.no2_n08_sism_sle_f0 = fs.m3d_s8_F0_esercizio
        db.no2_n08_sism_sle_ag = UMis.ConvertiAccelerazione(fs.m3d_s8_ag_esercizio, UMis.UnitaAccelerazione.m_s2, OmniaIS.UMis.UnitaAccelerazione.cm_s2)

        Return True

    End Function

    ''' <summary>
    ''' Legge il vincolo definito in DolmenWin e crea i punti maglia sulla base dei dati rilevati.
    ''' </summary>
    ''' <param name="db"></param>
    ''' <param name="nnod">Nodi vincolati da inserire nella palificata.</param>
    ''' <param name="imps">Indica se includere o meno le prove SPT.</param>
    ''' <param name="impc">Indica se includere o meno le prove CPT.</param>
    ''' <param name="imst">Indica se includere o meno la stratigrafia.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function ImportaDaDolmenVincoli(ByVal db As DBPalificate, ByVal nnod As System.Collections.Generic.IList(Of Integer), _
                                           ByVal imps As Boolean, ByVal impc As Boolean, ByVal imst As Boolean, _
                                           ByVal eer As OmniaIS.IErrAscoltatore) As Boolean

        Dim mess As Integer = 0
        '
        ' Verifiche
        '
        If nnod.Count <= 0 Then
            eer.Errore("Non sono stati selezionati nodi.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
            Return False
        End If
        '
        ' Letture da file di Dolmen
        '
        Dim lst As LegStr
        lst = New LegStr()
        ' The structure file gives node names, coordinates and constraint references; the
        ' constraint file gives constraint types and data used by ImportaDaDolmenVincoloAdatto and
        ' ImportaDaDolmenElencoNodi.
        Call lst.legstr(g_dp.DirLavoro, "struttur.str", mess, 1, 0)
        If mess = 0 Then
            eer.Errore("Impossibile leggere il file struttura di DolmenWin.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
            Return False
        End If
        Dim lvi As LegVin
        lvi = New LegVin()
        Call lvi.LegVin(g_dp.DirLavoro, mess)
        If mess = 0 Then
            eer.Errore("Impossibile leggere il file vincoli di DolmenWin.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
            Return False
        End If
        '
        ' Identificazione e ordinamento dei nodi
        '
        Dim linmg As List(Of Integer)
        Dim lnmg As List(Of Integer)
        Dim k1 As Integer, k2 As Integer

        linmg = New List(Of Integer)
        lnmg = New List(Of Integer)
        For k1 = 0 To nnod.Count - 1
            ' Each requested name is turned into a node index; names not found (negative result)
            ' and nodes with an unsuitable constraint are dropped without error. linmg collects
            ' indexes for building points, lnmg the names for the description.
            k2 = EstPLeggi3D.Dol3dCercaNodoDaNome(nnod(k1), lst)
            If k2 >= 0 Then
                If ImportaDaDolmenVincoloAdatto(k2, lst, lvi) Then
                    linmg.Add(k2)
                    lnmg.Add(nnod(k1))
                End If
            End If
        Next
        ' The two lists are sorted and deduplicated independently, so a repeated name yields one
        ' mesh point and points are created in ascending index order, not input order. E.g. names
        ' 12, 5, 5 give lnmg = 5, 12.
        linmg.Sort()
        OmniaIS.Sda.VetEliminaUgualiConsecutivi(linmg)
        lnmg.Sort()
        OmniaIS.Sda.VetEliminaUgualiConsecutivi(lnmg)
        '
        ' Inizializzazione e regola generale
        '
        If linmg.Count <= 0 Then
            eer.Errore("Nessun nodo selezionato è vincolato.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
            Return False
        End If
        ' db is cleared only now that the import is known to produce at least one point.
        Call db.db3_db_azzera()
        '
        ' Chiamata alla procedura generale
        '
        db.gr2_desc = "Palificata da Vincoli"
        db.gr2_orda = OrigineDati.VincoliDolmen
        db.gr2_dwm_idmg = -1
        ' The sorted, deduplicated node names are stored as one string built with ',' and '÷' as
        ' separators.
        db.gr2_dwm_nnvi = OmniaIS.Util.StringaDaElencoInteriOrdinato(lnmg.ToArray(), ",", "÷", False)
        db.gr2_dw_imps = imps
        db.gr2_dw_impc = impc
        db.gr2_dw_imst = imst
        ' A nodal import has no foundation outline: depth, thickness, vertex count and the other
        ' eo2_ fields are zeroed.
        db.eo2_zppo = 0 : db.eo2_hstr = 0 : db.eo2_hmag = 0 : db.eo2_fmag = 0
        db.eo2_desc = String.Empty : db.eo2_nver = 0 : db.eo2_npas = 0

        Return ImportaDaDolmenElencoNodi(db, linmg, lst, lvi, imps, impc, imst, eer)

    End Function

    ''' <summary>
    ''' Legge il macroguscio definito in DolmenWin e crea i punti maglia sulla base dei dati rilevati.
    ''' </summary>
    ''' <param name="db"></param>
    ''' <param name="idmg">ID del macroguscio.</param>
    ''' <param name="imps">Indica se includere o meno le prove SPT.</param>
    ''' <param name="impc">Indica se includere o meno le prove CPT.</param>
    ''' <param name="imst">Indica se includere o meno la stratigrafia.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function ImportaDaDolmenMacroguscio(ByVal db As DBPalificate, ByVal idmg As Integer, _
                                               ByVal imps As Boolean, ByVal impc As Boolean, ByVal imst As Boolean, _
                                               ByVal eer As OmniaIS.IErrAscoltatore) As Boolean

        Dim mess As Integer = 0
        Dim k0 As Integer = -1
        '
        ' Verifiche
        '
        If idmg < 0 Then
            eer.Errore("L'ID del macroguscio non è valido.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
            Return False
        End If
        '
        ' Letture da file di Dolmen
        '
        Dim lst As LegStr
        Dim lsp As legSpe
        Dim lvi As LegVin
        lst = New LegStr()
        Call lst.legstr(g_dp.DirLavoro, "struttur.str", mess, 1, 0)
        If mess = 0 Then
            eer.Errore("Impossibile leggere il file struttura di DolmenWin.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
            Return False
        End If
        ' k0 is the group's position in the structure data; Dol3dCercaGusciMacroguscio then gives
        ' the inclusive range gk0..gk1 of its entries in m3d_gumnom, and either bound negative
        ' means the group has no shells.
        k0 = EstPLeggi3D.Dol3dCercaMacroguscioDaId(idmg, lst)
        If k0 < 0 Then
            eer.Errore("Nessun macroguscio ha l'ID specificato.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
            Return False
        End If
        Dim gk0 As Integer = -1, gk1 As Integer = -1
        Call EstPLeggi3D.Dol3dCercaGusciMacroguscio(k0, lst, gk0, gk1)
        If gk0 < 0 OrElse gk1 < 0 Then
            eer.Errore("Il macroguscio specificato è vuoto.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
            Return False
        End If
        ' Thicknesses come from a separate file, indexed through each shell's m3d_punspe entry.
        lsp = New legSpe()
        Call lsp.legspe(g_dp.DirLavoro, mess)
        If mess = 0 Then
            eer.Errore("Impossibile leggere il file spessori di DolmenWin.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
            Return False
        End If
        lvi = New LegVin()
        Call lvi.LegVin(g_dp.DirLavoro, mess)
        If mess = 0 Then
            eer.Errore("Impossibile leggere il file vincoli di DolmenWin.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
            Return False
        End If
        '
        ' Identificazione e ordinamento dei nodi e determinazione dello spessore
        '
        Dim k1 As Integer, k2 As Integer, k3 As Integer
        Dim c0 As Integer, c1 As Integer, c2 As Integer, c3 As Integer, c4 As Integer, nn As Integer
        Dim p3 As OmniaIS.G3dPunto, p3b As OmniaIS.G3dPunto, p3c As OmniaIS.G3dPunto
        Dim sp1 As Double = 0, sp2 As Double = 0, qz1 As Double = 0, qz2 As Double = 0
        Dim lp2 As List(Of OmniaIS.G2dPunto)
        Dim linmg As List(Of Integer)

        lp2 = New List(Of OmniaIS.G2dPunto)
        linmg = New List(Of Integer)
        ' For each shell the loop keeps the largest and smallest thickness (sp1, sp2), collects
        ' its usable nodes, adds its corners to lp2 and widens the elevation range (qz1 max, qz2
        ' min). Both ranges are seeded from the first shell, so their zero initial values never
        ' take part.
        For k1 = gk0 To gk1
            '
            ' Calcolo spessore e profondità
            '
            k2 = lst.m3d_gumnom(k1)
            c0 = EstPLeggi3D.Dol3dCercaGuscioDaNome(k2, lst)
            If c0 < 0 Then
                eer.Errore(String.Format("Il guscio ID {0} del macroguscio non esiste.", k2), OmniaIS.Err.LivelloErrore.bloccante_palificate)
                Return False
            End If
            If k1 = gk0 Then
                sp1 = lsp.spepia(lst.m3d_punspe(c0))
                sp2 = lsp.spepia(lst.m3d_punspe(c0))
            Else
                sp1 = Math.Max(sp1, lsp.spepia(lst.m3d_punspe(c0)))
                sp2 = Math.Min(sp2, lsp.spepia(lst.m3d_punspe(c0)))
            End If
            ' Dol3dCercaNodiGuscio returns the number of corner nodes and fills c1 to c4; c4 is
            ' used only when that number is 4, so three-node shells use three corners throughout.
            nn = EstPLeggi3D.Dol3dCercaNodiGuscio(c0, lst, c1, c2, c3, c4)
            If nn <= 0 Then
                eer.Errore(String.Format("Il guscio ID {0} del macroguscio non è collegato a nodi.", k2), OmniaIS.Err.LivelloErrore.bloccante_palificate)
                Return False
            End If
            '
            ' Verifico se i nodi sono utilizzabili
            '
            If ImportaDaDolmenVincoloAdatto(c1, lst, lvi) Then linmg.Add(c1)
            If ImportaDaDolmenVincoloAdatto(c2, lst, lvi) Then linmg.Add(c2)
            If ImportaDaDolmenVincoloAdatto(c3, lst, lvi) Then linmg.Add(c3)
            If nn = 4 AndAlso ImportaDaDolmenVincoloAdatto(c4, lst, lvi) Then linmg.Add(c4)
            '
            ' Determinazione ingombro
            '
            p3 = EstPLeggi3D.Dol3dCoordinateNodo(c1, lst)
            p3b = EstPLeggi3D.Dol3dCoordinateNodo(c2, lst)
            p3c = EstPLeggi3D.Dol3dCoordinateNodo(c3, lst)
            lp2.Add(New OmniaIS.G2dPunto(p3.x, p3.y))
            lp2.Add(New OmniaIS.G2dPunto(p3b.x, p3b.y))
            lp2.Add(New OmniaIS.G2dPunto(p3c.x, p3c.y))
            If k1 = gk0 Then
                qz1 = p3.z
                qz2 = p3.z
            Else
                qz1 = Math.Max(qz1, p3.z)
                qz2 = Math.Min(qz2, p3.z)
            End If
            qz1 = Math.Max(qz1, p3b.z)
            qz2 = Math.Min(qz2, p3b.z)
            qz1 = Math.Max(qz1, p3c.z)
            qz2 = Math.Min(qz2, p3c.z)
            If nn = 4 Then
                Dim p3d As OmniaIS.G3dPunto
                p3d = EstPLeggi3D.Dol3dCoordinateNodo(c4, lst)
                lp2.Add(New OmniaIS.G2dPunto(p3d.x, p3d.y))
                qz1 = Math.Max(qz1, p3d.z)
                qz2 = Math.Min(qz2, p3d.z)
            End If
            '
        Next
        ' sp1 is the largest thickness, so this fails only when every shell has zero or negative
        ' thickness.
        If sp1 <= 0 Then
            eer.Errore("Il macroguscio ha spessore negativo o nullo.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
            Return False
        End If
        '
        ' Determinazione forma libera
        '
        Dim pl As OmniaIS.G2dPoligono
        ' The outline is the polygon ConvessoCircoscritto builds around all shell corners; corners
        ' shared by adjacent shells appear several times in lp2. A null result or fewer than three
        ' vertices means no usable outline.
        pl = OmniaIS.G2dPoligono.ConvessoCircoscritto(lp2, False)
        If pl Is Nothing OrElse pl.NumVertici < 3 Then
            eer.Errore("Impossibile stabilire il contorno del macroguscio.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
            Return False
        End If
        '
        ' Inizializzazione e regola generale
        '
        linmg.Sort()
        OmniaIS.Sda.VetEliminaUgualiConsecutivi(linmg)
        If linmg.Count <= 0 Then
            eer.Errore("Nessun nodo del macroguscio è vincolato.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
            Return False
        End If
        ' At most 199 outline vertices are accepted.
        If pl.NumVertici >= 200 Then
            eer.Errore("Raggiunto il numero massimo di vertici per la forma libera.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
            Return False
        End If
        ' All checks run before db is cleared, so a rejected group leaves the previous model
        ' intact.
        Call db.db3_db_azzera()
        '
        ' Chiamata alla procedura generale
        '
        db.gr2_desc = String.Format("Palificata da Macroguscio ID {0}", idmg)
        db.gr2_orda = OrigineDati.MacroguscioDolmen
        db.gr2_dwm_idmg = idmg
        db.gr2_dwm_nnvi = String.Empty
        db.gr2_dw_imps = imps
        db.gr2_dw_impc = impc
        db.gr2_dw_imst = imst
        ' eo2_zppo takes the lowest corner elevation qz2, and eo2_hstr the mean of thinnest and
        ' thickest shell, e.g. shells of 40 and 60 give 50. Outline vertices are rounded to two
        ' decimals.
        db.eo2_zppo = qz2
        db.eo2_hstr = 0.5 * (sp2 + sp1)
        db.eo2_hmag = 0
        db.eo2_fmag = 0
        db.eo2_desc = String.Format("Contorno Macroguscio ID {0}", idmg)
        db.eo2_nver = pl.NumVertici
        For k3 = 0 To pl.NumVertici - 1
            db.eo2_xver(k3) = Math.Round(pl.Vertice(k3).x, 2)
            db.eo2_yver(k3) = Math.Round(pl.Vertice(k3).y, 2)
        Next
        Dim p2b As OmniaIS.G2dPunto
        p2b = pl.Baricentro()
        db.eo2_npas = 0

        Return ImportaDaDolmenElencoNodi(db, linmg, lst, lvi, imps, impc, imst, eer)

    End Function

    ''' <summary>
    ''' Funzione privata per far funzionare i punti sopra.
    ''' </summary>
    ''' <param name="db"></param>
    ''' <param name="inmg">Indici dei nodi utilizzabili da importare.</param>
    ''' <param name="lst"></param>
    ''' <param name="lvi"></param>
    ''' <param name="imps"></param>
    ''' <param name="impc"></param>
    ''' <param name="imst"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ImportaDaDolmenElencoNodi(ByVal db As DBPalificate, ByVal inmg As IList(Of Integer), _
                                               ByVal lst As LegStr, ByVal lvi As LegVin, _
                                               ByVal imps As Boolean, ByVal impc As Boolean, ByVal imst As Boolean, _
                                               ByVal eer As OmniaIS.IErrAscoltatore) As Boolean

        '
        ' Creazione pt.maglia e rilettura vincoli e determinazione tipo di palo
        '
        Dim k1 As Integer
        Dim p3 As G3dPunto
        Dim lun As Double, tsd As String, lcf As Double, txl As Double
        Dim indx As Integer
        '
        db.pm2_nro = 0
        db.tc2_nro = 1 : Call db.tc3_predef_palo(0)
        db.tm2_nro = 1 : Call db.tm3_predef_palo(0)
        db.tv2_nro = 1 : Call db.tv3_predef_palo(0)
        For k1 = 0 To inmg.Count - 1
            '
            ' Coordinate punto
            '
            p3 = EstPLeggi3D.Dol3dCoordinateNodo(inmg(k1), lst)
            ' Coordinates are rounded to two decimals; db3_aggiungi_puntomaglia returns 1 when the
            ' point limit and 2 when the sextet limit is reached.
            Select Case db.db3_aggiungi_puntomaglia(Math.Round(p3.x, 2), Math.Round(p3.y, 2))
                Case 1 ' raggiunto il massimo numero punti maglia
                    eer.Errore("Raggiunto il numero massimo di punti maglia.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                    Return False
                Case 2 ' raggiunto il massimo numero di sestetti
                    eer.Errore("Raggiunto il numero massimo di sestetti.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                    Return False
            End Select
            ' pm2_nodo3d stores the node name, not its index, because LeggiDaDolmenSollecitazioni
            ' searches reactions by that name.
            db.pm2_nome(k1) = String.Format("N{0}", lst.m3d_nomnod(inmg(k1)))
            db.pm2_nodo3d(k1) = lst.m3d_nomnod(inmg(k1))
            '
            ' Determinazione del palo
            '
            If lvi.tipvin(lst.m3d_vinnod(inmg(k1))) = "A"c Then
                Dim lp1 As Double, lp2 As Double
                lun = lvi.datvin(lst.m3d_vinnod(inmg(k1)), 0)
                txl = lvi.datvin(lst.m3d_vinnod(inmg(k1)), 1)
                tsd = lvi.desvin(lst.m3d_vinnod(inmg(k1)))
                If tsd.IndexOf("micropalo", StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                    ' lp1 = lun minus min(5, lun/2) and lp2 = lp1 minus min(2, lp1/2). E.g. lun 20
                    ' gives lp1 15 and lp2 13; lun 6 gives lp1 3 and lp2 1.5, so both stay
                    ' positive for any positive lun.
                    lp1 = lun - Math.Min(5, lun / 2)
                    lp2 = lp1 - Math.Min(2, lp1 / 2)
                    ' An existing micropile type with the same data is reused; otherwise a new one
                    ' is appended unless ten types already exist, and indx ends up as either
                    ' index.
                    indx = db.tm3_trova_palo_(txl, 0, lp2, lp1, lun, TipoAncoraggioFondazione.Aderenza, 1, 0, 0)
                    If indx < 0 Then
                        If db.tm2_nro >= 10 Then
                            eer.Errore("Raggiunto il numero massimo di tipologie di palo.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                            Return False
                        End If
                        Call db.tm3_aggiungi_palo()
                        db.tm2_desc(db.tm2_nro - 1) = tsd
                        db.tm2_lun(db.tm2_nro - 1) = txl
                        db.tm2_lta(db.tm2_nro - 1) = 0
                        db.tm2_din(db.tm2_nro - 1) = lp2 : db.tm2_des(db.tm2_nro - 1) = lp1 : db.tm2_dpr(db.tm2_nro - 1) = lun
                        db.tm2_acc(db.tm2_nro - 1) = 0 : db.tm2_cls(db.tm2_nro - 1) = 0
                        db.tm2_taf(db.tm2_nro - 1) = TipoAncoraggioFondazione.Aderenza
                        db.tm2_prmi(db.tm2_nro - 1) = 1 : db.tm2_prme(db.tm2_nro - 1) = 0
                        db.tm2_ntri(db.tm2_nro - 1) = 0
                        db.tm2_tinr(db.tm2_nro - 1) = TipoIniezioneMicropalo.IniezioneIGU
                        indx = db.tm2_nro - 1
                    End If
                    db.db3_assegna_tipopalo(TipoPalo.Micropalo, indx, k1)
                ElseIf tsd.IndexOf("vite", StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                    ' lcf = lun minus min(2, lun/2); lp1 is the larger of a global parameter and
                    ' lun + 20, and lp2 the larger of another parameter and lp1. E.g. lun 10 gives
                    ' lcf 8 and lp1 at least 30.
                    lcf = lun - Math.Min(2, lun / 2)
                    lp1 = Math.Max(g_dp.ParGlo(0).ParDouble(103), lun + 20)
                    lp2 = Math.Max(g_dp.ParGlo(0).ParDouble(104), lp1)
                    indx = db.tv3_trova_palo_(2, txl, lcf, lun, lp1, lp2, 0)
                    If indx < 0 Then
                        If db.tv2_nro >= 10 Then
                            eer.Errore("Raggiunto il numero massimo di tipologie di palo.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                            Return False
                        End If
                        Call db.tv3_aggiungi_palo()
                        db.tv2_desc(db.tv2_nro - 1) = tsd
                        db.tv2_lta(db.tv2_nro - 1) = 0
                        db.tv2_pth(db.tv2_nro - 1) = g_dp.ParGlo(0).ParDouble(106)
                        db.tv2_ptl(db.tv2_nro - 1) = g_dp.ParGlo(0).ParDouble(107)
                        db.tv2_pts(db.tv2_nro - 1) = g_dp.ParGlo(0).ParDouble(108)
                        ' The screw pile is split into two segments of length txl/2 each; both use
                        ' lcf and lun, but the first has conds = lun and conps = 0 while the
                        ' second takes lp1 and lp2.
                        db.tv2_connro(db.tv2_nro - 1) = 2
                        db.tv2_conh(db.tv2_nro - 1, 0) = txl / 2
                        db.tv2_condi(db.tv2_nro - 1, 0) = lcf : db.tv2_conde(db.tv2_nro - 1, 0) = lun
                        db.tv2_conds(db.tv2_nro - 1, 0) = lun : db.tv2_conps(db.tv2_nro - 1, 0) = 0
                        db.tv2_conssi(db.tv2_nro - 1, 0) = g_dp.ParGlo(0).ParDouble(105)
                        db.tv2_consse(db.tv2_nro - 1, 0) = g_dp.ParGlo(0).ParDouble(105)
                        db.tv2_conacc(db.tv2_nro - 1, 0) = 0 : db.tv2_conacs(db.tv2_nro - 1, 0) = 0
                        db.tv2_conh(db.tv2_nro - 1, 1) = txl / 2
                        db.tv2_condi(db.tv2_nro - 1, 1) = lcf : db.tv2_conde(db.tv2_nro - 1, 1) = lun
                        db.tv2_conds(db.tv2_nro - 1, 1) = lp1 : db.tv2_conps(db.tv2_nro - 1, 1) = lp2
                        db.tv2_conssi(db.tv2_nro - 1, 1) = g_dp.ParGlo(0).ParDouble(105)
                        db.tv2_consse(db.tv2_nro - 1, 1) = g_dp.ParGlo(0).ParDouble(105)
                        db.tv2_conacc(db.tv2_nro - 1, 1) = 0 : db.tv2_conacs(db.tv2_nro - 1, 1) = 0
                        db.tv2_rcs(db.tv2_nro - 1) = 0
                        db.tv2_cls(db.tv2_nro - 1) = 0
                        indx = db.tv2_nro - 1
                    End If
                    db.db3_assegna_tipopalo(TipoPalo.PaloViteAcciaio, indx, k1)
                Else
                    ' Any other description gives a PaloCircolareCA type: taz 0 when 'infisso'
                    ' appears, 2 when both 'elica' and 'continua' appear, otherwise 1; lun goes
                    ' into both db0 and db1.
                    Dim taz As Integer
                    Dim tg3 As Integer
                    taz = 1
                    If tsd.IndexOf("infisso", StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                        taz = 0
                    ElseIf tsd.IndexOf("elica", StringComparison.CurrentCultureIgnoreCase) >= 0 AndAlso _
                        tsd.IndexOf("continua", StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                        taz = 2
                    End If
                    tg3 = db.tc3_trova_palo_(txl, lun, lun, taz, 0)
                    If tg3 < 0 Then
                        If db.tc2_nro >= 10 Then
                            eer.Errore("Raggiunto il numero massimo di tipologie di palo.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                            Return False
                        End If
                        Call db.tc3_aggiungi_palo()
                        db.tc2_desc(db.tc2_nro - 1) = tsd
                        db.tc2_lun(db.tc2_nro - 1) = txl
                        db.tc2_db0(db.tc2_nro - 1) = lun : db.tc2_db1(db.tc2_nro - 1) = lun
                        db.tc2_tip(db.tc2_nro - 1) = taz
                        db.tc2_cls(db.tc2_nro - 1) = 0
                        db.tc2_bar(db.tc2_nro - 1) = 0
                        tg3 = db.tc2_nro - 1
                    End If
                    db.db3_assegna_tipopalo(TipoPalo.PaloCircolareCA, tg3, k1)
                End If
            Else
                ' Nodes with a constraint other than 'A' get tc type 0, the predefined one added
                ' at the start.
                db.db3_assegna_tipopalo(TipoPalo.PaloCircolareCA, 0, k1)
            End If
        Next

        '
        ' Sezioni predefinite nelle palificate
        '
        db.tg2_nro = 1 : Call db.tg3_predef_palo(0)
        db.se2_nro = 2
        db.se3_imposta_sezione_predefinita(0, FormaSezione.Circolare)
        db.se3_sezione_limiti(0, String.Empty, Nothing, Nothing)
        db.se3_imposta_sezione_predefinita(1, FormaSezione.Rettangolare)
        db.se3_sezione_limiti(1, String.Empty, Nothing, Nothing)

        '
        ' Prove SPT
        '
        Dim nspt As Integer, dptr As OmniaIS.CtlProvaSpt

        dptr = Nothing
        ' The local default SPT is loaded into slot 0 only when imps is set and a default exists;
        ' 1 from db3_leggi_ctlprovaspt means too many points. No mesh point is linked to it here.
        If imps Then
            dptr = g_dp.CtlProvaSptPredefinitaLocale()
        End If
        If Not dptr Is Nothing Then
            db.ps2_nro = 1
            nspt = db.db3_leggi_ctlprovaspt(0, dptr)
            If nspt = 1 Then
                eer.Errore("Raggiunto il numero massimo di punti (SPT).", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                Return False
            End If
        End If

        '
        ' Prove CPT
        '
        Dim ncpt As Integer, dptt As OmniaIS.CtlProvaCpt

        dptt = Nothing
        ' CPT follows the same rule as SPT: local default only, slot 0, no link to mesh points
        ' here.
        If impc Then
            dptt = g_dp.CtlProvaCptPredefinitaLocale()
        End If
        If Not dptt Is Nothing Then
            db.pc2_nro = 1
            ncpt = db.db3_leggi_ctlprovacpt(0, dptt)
            If ncpt = 1 Then
                eer.Errore("Raggiunto il numero massimo di punti (CPT).", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                Return False
            End If
        End If

        '
        ' Stratigrafia
        '
        Dim nstr As Integer, dstr As OmniaIS.CtlStratigrafia

        dstr = Nothing
        If imst Then
            dstr = g_dp.CtlStratigrafiaPredefinitaLocale()
        End If
        ' When a stratigraphy is loaded, tt2_nro is zeroed so soil types are rebuilt from it; 1, 2
        ' and 3 are the limits on strata, water tables and soil types. Without one, a single
        ' NonCoesivo soil and a predefined stratigraphy are created.
        If Not dstr Is Nothing Then
            db.tt2_nro = 0
            db.st2_nro = 1
            nstr = db.db3_leggi_ctlstratigrafia(0, dstr)
            If nstr = 1 Then
                eer.Errore("Raggiunto il numero massimo di strati.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                Return False
            ElseIf nstr = 2 Then
                eer.Errore("Raggiunto il numero massimo di falde.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                Return False
            ElseIf nstr = 3 Then
                eer.Errore("Raggiunto il numero massimo di tipologie di terreno.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                Return False
            End If
        Else
            db.tt2_nro = 1 : Call db.tt3_predef_terreno(0, CategoriaTerreno.NonCoesivo)
            db.st2_nro = 1 : Call db.st3_predef_stratigrafia(0)
        End If
        '
        For k1 = 0 To db.st2_nro - 1
            Call db.st3_allunga_stratigrafia(k1)
        Next

        '
        ' Inizializzazione generale
        '
        db.qb2_nro = 4
        Call db.qb3_predef_scheda(0, 0)
        Call db.qb3_predef_scheda(1, 1)
        Call db.qb3_predef_scheda(2, 2)
        Call db.qb3_predef_scheda(3, 3)
        db.qs2_nro = 5
        Call db.qs3_predef_scheda(0, 0)
        Call db.qs3_predef_scheda(1, 1)
        Call db.qs3_predef_scheda(2, 2)
        Call db.qs3_predef_scheda(3, 3)
        Call db.qs3_predef_scheda(4, 4)
        db.ra2_nro = 3
        Call db.ra3_predef_scheda(0, 0)
        Call db.ra3_predef_scheda(1, 1)
        Call db.ra3_predef_scheda(2, 2)
        db.tr2_nro = 2
        Call db.tr3_predef_scheda(0, 0)
        Call db.tr3_predef_scheda(1, 1)
        db.ks2_nro = 2
        Call db.ks3_predef_scheda(0, 0)
        Call db.ks3_predef_scheda(1, 1)
        Call db.sd3_predef_ve(1, 1, 2, 0, 3, 1, 1, 2, 3, 4)
        Call db.pm3_schedaqb_assegna_predef()
        Call db.pm3_schedaqs_assegna_predef()
        Call db.pm3_schedara_assegna_predef()
        Call db.sd3_predef_or(1, 1, 1, 1, 1, 1, 1, 1)
        Call db.pm3_schedatr_assegna_predef()
        Call db.pm3_schedaks_assegna_predef()

        Return True

    End Function

    ''' <summary>
    ''' Verifica se un nodo di DolmenWin è utilizzabile per PALIficate.
    ''' </summary>
    ''' <param name="pnod"></param>
    ''' <param name="lst"></param>
    ''' <param name="lvi"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ImportaDaDolmenVincoloAdatto(ByVal pnod As Integer, ByVal lst As LegStr, ByVal lvi As LegVin) As Boolean

        ' The node's constraint record is reached through m3d_vinnod; types L, O, P, J and W are
        ' rejected and every other character, 'A' and unknown letters included, is accepted.
        If lvi.tipvin(lst.m3d_vinnod(pnod)) = "L"c Then Return False
        If lvi.tipvin(lst.m3d_vinnod(pnod)) = "O"c Then Return False
        If lvi.tipvin(lst.m3d_vinnod(pnod)) = "P"c Then Return False
        If lvi.tipvin(lst.m3d_vinnod(pnod)) = "J"c Then Return False
        If lvi.tipvin(lst.m3d_vinnod(pnod)) = "W"c Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Lettura da file di "Tabulati Muri".
    ''' </summary>
    ''' <param name="db"></param>
    ''' <param name="nf">Nome del file da importare.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ImportaDaISMuri(ByVal db As DBPalificate, ByVal nf As String, _
                                     ByVal imps As Boolean, ByVal impc As Boolean, ByVal imst As Boolean, _
                                     ByVal eer As OmniaIS.IErrAscoltatore) As Boolean

        Dim efg As OmniaIS.Muri.EstMuriDati = New OmniaIS.Muri.EstMuriDati()

        ' nf is lowercased and then compared case-sensitively with the lowercase name, which
        ' amounts to a case-insensitive check.
        If String.Compare(nf.ToLower(), "obtero_mr.tmp", False) <> 0 Then
            eer.Errore("Parametro filinp non corretto: " & nf & ".", OmniaIS.Err.LivelloErrore.bloccante_palificate)
            Return False
        Else
            nf = g_dp.DirProgra & System.IO.Path.DirectorySeparatorChar & nf
        End If

        If Not System.IO.File.Exists(nf) Then
            eer.Errore("Parametro filinp inesistente: " & nf & ".", OmniaIS.Err.LivelloErrore.bloccante_palificate)
            Return False
        ElseIf g_dp.DemoAttiva = True Then
            eer.Errore("Operazione non eseguibile in modalità DEMO.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
            Return False
        End If

        ' Unlike the other errors in this module, a read failure is shown in a message box
        ' directly instead of through eer; db is still untouched at this point.
        Try
            OmniaIS.XmlConv.XmlFileApriOggetto(nf, efg)
        Catch ex As Exception
            MessageBox.Show("Impossibile leggere il file " & nf & "." & Environment.NewLine & ex.Message, _
                            g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        ' db is cleared only after the file has been read. The gr2_dw_ include flags stored below
        ' are always False, whatever imps, impc and imst were.
        Call db.db3_db_azzera()

        db.gr2_desc = "Palificata da IS Muri"
        db.gr2_orda = OrigineDati.PaliISMuri
        db.gr2_dwm_idmg = -1
        db.gr2_dwm_nnvi = String.Empty
        db.gr2_dw_imps = False
        db.gr2_dw_impc = False
        db.gr2_dw_imst = False

        Dim z0 As Double
        Dim pt1 As OmniaIS.G2dPunto

        ' z0 is the mean y of the two base points of the wall foundation; the SPT and stratigraphy
        ' shifts below are measured from it.
        z0 = 0.5 * (efg.Muro.FondPianoPosaPunto0.y + efg.Muro.FondPianoPosaPunto1.y)
        pt1 = Nothing

        Dim npy As Integer
        Dim npx_nmax As Integer
        Dim tpl As TipoPalo
        Dim kpl As Integer, ktp As Integer
        Dim pdi As Double, pde As Double
        Dim pax As Integer, plu As Double
        Dim pdits As Double
        Dim krow As Integer
        Dim qdi As Double, qde As Double
        Dim mck As Integer

        ' npx_nmax, a global integer parameter, is the number of piles placed along each row, the
        ' same for every row. All pile-type counts start at 0 so only types used by rows are
        ' created.
        npx_nmax = g_dp.ParGlo(0).ParInteger(4)
        db.pm2_nro = 0 : db.tc2_nro = 0 : db.tm2_nro = 0 : db.tv2_nro = 0 : db.tg2_nro = 0
        '
        For mck = 0 To efg.Pali.NumeroFileDiPali - 1
            '
            ' Tipo di palo
            '
            tpl = TipoPalo.Nessuno
            ktp = -1
            ' Row types 0 to 2 become PaloCircolareCA with pax equal to the row type; 3 becomes a
            ' micropile; any other value leaves tpl as Nessuno, so that row's points are created
            ' without a pile type.
            Select Case efg.Pali.FilaDiPali(mck).Tipo
                Case 0, 1, 2
                    ' Palo tradizionale/cls
                    plu = efg.Pali.FilaDiPali(mck).LunghezzaPalo
                    pdi = efg.Pali.FilaDiPali(mck).TipoClsDiametro
                    pax = 0 : If efg.Pali.FilaDiPali(mck).Tipo = 1 Then pax = 1 Else If efg.Pali.FilaDiPali(mck).Tipo = 2 Then pax = 2
                    kpl = db.tc3_trova_palo_(plu, pdi, pdi, pax, 0)
                    If kpl < 0 Then
                        If db.tc2_nro >= 10 Then
                            eer.Errore("Raggiunto il numero massimo di tipologie di palo.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                            Return False
                        End If
                        Call db.tc3_aggiungi_palo()
                        db.tc2_desc(db.tc2_nro - 1) = String.Format("Fila {0}", mck + 1)
                        db.tc2_lun(db.tc2_nro - 1) = plu
                        db.tc2_db0(db.tc2_nro - 1) = pdi : db.tc2_db1(db.tc2_nro - 1) = pdi
                        db.tc2_tip(db.tc2_nro - 1) = pax
                        db.tc2_cls(db.tc2_nro - 1) = 0
                        db.tc2_bar(db.tc2_nro - 1) = 0
                        ' Both reinforcement ranges start at 0 and end at minus the length plus
                        ' the value already in tc2_al_cf for the new type; e.g. length 1000 with 5
                        ' there gives -995.
                        db.tc2_al_z0(db.tc2_nro - 1, 0) = 0
                        db.tc2_al_z1(db.tc2_nro - 1, 0) = -db.tc2_lun(db.tc2_nro - 1) + db.tc2_al_cf(db.tc2_nro - 1)
                        db.tc2_at_z0(db.tc2_nro - 1, 0) = 0
                        db.tc2_at_z1(db.tc2_nro - 1, 0) = -db.tc2_lun(db.tc2_nro - 1) + db.tc2_al_cf(db.tc2_nro - 1)
                        kpl = db.tc2_nro - 1
                    End If
                    tpl = TipoPalo.PaloCircolareCA
                    ktp = kpl
                Case 3
                    ' Micropalo
                    plu = efg.Pali.FilaDiPali(mck).LunghezzaPalo
                    pdi = efg.Pali.FilaDiPali(mck).TipoMicroDiametroInterno
                    pde = efg.Pali.FilaDiPali(mck).TipoMicroDiametroEsterno
                    pdits = efg.Pali.FilaDiPali(mck).TipoMicroDiametroPerforazione
                    ' The micropile's three diameters are taken directly from the row, with
                    ' TipoMicroDiametroPerforazione as the last.
                    kpl = db.tm3_trova_palo_(plu, 0, pdi, pde, pdits, TipoAncoraggioFondazione.Aderenza, 1, 0, 0)
                    If kpl < 0 Then
                        If db.tm2_nro >= 10 Then
                            eer.Errore("Raggiunto il numero massimo di tipologie di palo.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                            Return False
                        End If
                        Call db.tm3_aggiungi_palo()
                        db.tm2_desc(db.tm2_nro - 1) = String.Format("Fila {0}", mck + 1)
                        db.tm2_lun(db.tm2_nro - 1) = plu
                        db.tm2_lta(db.tm2_nro - 1) = 0
                        db.tm2_din(db.tm2_nro - 1) = pdi : db.tm2_des(db.tm2_nro - 1) = pde : db.tm2_dpr(db.tm2_nro - 1) = pdits
                        db.tm2_acc(db.tm2_nro - 1) = 0 : db.tm2_cls(db.tm2_nro - 1) = 0
                        db.tm2_taf(db.tm2_nro - 1) = TipoAncoraggioFondazione.Aderenza
                        db.tm2_prmi(db.tm2_nro - 1) = 1 : db.tm2_prme(db.tm2_nro - 1) = 0
                        db.tm2_ntri(db.tm2_nro - 1) = 0
                        db.tm2_tinr(db.tm2_nro - 1) = TipoIniezioneMicropalo.IniezioneIGU
                        kpl = db.tm2_nro - 1
                    End If
                    tpl = TipoPalo.Micropalo
                    ktp = kpl
            End Select
            '
            ' Posizionamento
            '
            For npy = 0 To npx_nmax - 1
                pt1 = New OmniaIS.G2dPunto(efg.Muro.FondPianoPosaPunto0.x, efg.Muro.FondPianoPosaPunto0.y)
                qdi = Math.Round(pt1.x + efg.Pali.FilaDiPali(mck).DistanzaDaBordo, 2)
                qde = Math.Round(efg.Pali.FilaDiPali(mck).Scostamento + npy * efg.Pali.FilaDiPali(mck).DistanzaPali, 2)
                Select Case db.db3_aggiungi_puntomaglia(qdi, qde)
                    Case 1 ' raggiunto il massimo numero punti maglia
                        eer.Errore("Raggiunto il numero massimo di punti maglia.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                        Return False
                    Case 2 ' raggiunto il massimo numero di sestetti
                        eer.Errore("Raggiunto il numero massimo di sestetti.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                        Return False
                End Select
                ' Wall points are not tied to a model node: empty name and pm2_nodo3d -1, so
                ' LeggiDaDolmenSollecitazioni never writes forces to them.
                db.pm2_nome(db.pm2_nro - 1) = String.Empty : db.pm2_nodo3d(db.pm2_nro - 1) = -1
                ' A positive inclination gives beta 180 and teta equal to it; zero or negative
                ' gives beta 0 and teta equal to its opposite, so teta is never negative.
                If efg.Pali.FilaDiPali(mck).Inclinazione > 0 Then
                    db.pm2_beta(db.pm2_nro - 1) = 180 : db.pm2_teta(db.pm2_nro - 1) = efg.Pali.FilaDiPali(mck).Inclinazione
                Else
                    db.pm2_beta(db.pm2_nro - 1) = 0 : db.pm2_teta(db.pm2_nro - 1) = -efg.Pali.FilaDiPali(mck).Inclinazione
                End If
                If efg.Pali.FilaDiPali(mck).Incernierato Then
                    db.pm2_vtpa(db.pm2_nro - 1) = VincoloTestaPalo.Cerniera
                Else
                    db.pm2_vtpa(db.pm2_nro - 1) = VincoloTestaPalo.Incastro
                End If
                If tpl <> TipoPalo.Nessuno AndAlso ktp >= 0 Then db.db3_assegna_tipopalo(tpl, ktp, db.pm2_nro - 1)
            Next
            '
            If db.tc2_nro <= 0 Then db.tc2_nro = 1 : Call db.tc3_predef_palo(0)
            If db.tm2_nro <= 0 Then db.tm2_nro = 1 : Call db.tm3_predef_palo(0)
            If db.tv2_nro <= 0 Then db.tv2_nro = 1 : Call db.tv3_predef_palo(0)
            If db.tg2_nro <= 0 Then db.tg2_nro = 1 : Call db.tg3_predef_palo(0)
            '
        Next
        '
        ' Trovo il rettangolo di ingombro della fondazione in quanto tutti i pali
        ' si suppone bucherebbero la fondazione
        '
        Dim rng As OmniaIS.G2dRett
        ' eo2_zppo stays 0, which makes the SPT and stratigraphy shifts below depend only on z0.
        ' The outline spans the base points in x and the piles in y with a margin of 15, e.g.
        ' piles from y 100 to 600 give 85 to 615.
        rng = db.pm3_punti2d_ingombro_()
        db.eo2_zppo = 0
        db.eo2_hstr = 0
        db.eo2_hmag = 0
        db.eo2_fmag = 0
        db.eo2_desc = "Contorno fondazione"
        db.eo2_nver = 4
        db.eo2_xver(0) = Math.Round(efg.Muro.FondPianoPosaPunto0.x, 2) : db.eo2_yver(0) = Math.Round(rng.MaxY() + 15, 2)
        db.eo2_xver(1) = Math.Round(efg.Muro.FondPianoPosaPunto1.x, 2) : db.eo2_yver(1) = Math.Round(rng.MaxY() + 15, 2)
        db.eo2_xver(2) = Math.Round(efg.Muro.FondPianoPosaPunto1.x, 2) : db.eo2_yver(2) = Math.Round(rng.MinY() - 15, 2)
        db.eo2_xver(3) = Math.Round(efg.Muro.FondPianoPosaPunto0.x, 2) : db.eo2_yver(3) = Math.Round(rng.MinY() - 15, 2)
        db.eo2_npas = 0
        '
        ' Sezioni predefinite nelle palificate
        '
        db.se2_nro = 2
        db.se3_imposta_sezione_predefinita(0, FormaSezione.Circolare)
        db.se3_sezione_limiti(0, String.Empty, Nothing, Nothing)
        db.se3_imposta_sezione_predefinita(1, FormaSezione.Rettangolare)
        db.se3_sezione_limiti(1, String.Empty, Nothing, Nothing)

        '
        ' Prove SPT
        '
        Dim nspt As Integer, dptr As OmniaIS.CtlProvaSpt
        Dim ispt As Integer

        dptr = Nothing
        ' imps True takes the local default SPT; otherwise the file's SPT is shifted by eo2_zppo -
        ' z0, here -z0, so z0 = -150 shifts by +150. It is loaded only with at least one point,
        ' and then every mesh point is linked to test 0.
        If imps Then
            dptr = g_dp.CtlProvaSptPredefinitaLocale()
        Else
            dptr = efg.Stratigrafia.CtlProvaSpt
            Call dptr.Trasla(db.eo2_zppo - z0)
        End If
        If Not dptr Is Nothing AndAlso dptr.SptNumero > 0 Then
            db.ps2_nro = 1
            nspt = db.db3_leggi_ctlprovaspt(0, dptr)
            If nspt = 1 Then
                eer.Errore("Raggiunto il numero massimo di punti (SPT).", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                Return False
            End If
            For ispt = 0 To db.pm2_nro - 1
                db.pm2_nspt(ispt) = 1
                db.pm2_ispt(ispt, 0) = 0
            Next
        End If
        '
        ' Prove CPT
        '
        Dim ncpt As Integer, dptt As OmniaIS.CtlProvaCpt
        Dim icpt As Integer

        dptt = Nothing
        ' CPT comes only from the local default, never from the file, and when loaded every mesh
        ' point is linked to test 0.
        If impc Then
            dptt = g_dp.CtlProvaCptPredefinitaLocale()
        End If
        If Not dptt Is Nothing AndAlso dptt.CptNumero > 0 Then
            db.pc2_nro = 1
            ncpt = db.db3_leggi_ctlprovacpt(0, dptt)
            If ncpt = 1 Then
                eer.Errore("Raggiunto il numero massimo di punti (CPT).", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                Return False
            End If
            For icpt = 0 To db.pm2_nro - 1
                db.pm2_ncpt(icpt) = 1
                db.pm2_icpt(icpt, 0) = 0
            Next
        End If
        '
        ' Stratigrafia
        '
        Dim nstr As Integer, dstr As OmniaIS.CtlStratigrafia
        Dim i As Integer

        dstr = Nothing
        ' The file's stratigraphy is shifted by its own z0 plus eo2_zppo - z0, and cut at eo2_zppo
        ' through Sbanca only when a global boolean parameter is set.
        If imst Then
            dstr = g_dp.CtlStratigrafiaPredefinitaLocale()
        Else
            dstr = efg.Stratigrafia.CtlStrati
            Call dstr.Trasla(dstr.z0 + db.eo2_zppo - z0)
            If g_dp.ParGlo(0).ParBoolean(15) = True Then
                Call dstr.Sbanca(db.eo2_zppo)
            End If
        End If
        If Not dstr Is Nothing Then
            db.tt2_nro = 0
            db.st2_nro = 1
            nstr = db.db3_leggi_ctlstratigrafia(0, dstr)
            If nstr = 1 Then
                eer.Errore("Raggiunto il numero massimo di strati.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                Return False
            ElseIf nstr = 2 Then
                eer.Errore("Raggiunto il numero massimo di falde.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                Return False
            ElseIf nstr = 3 Then
                eer.Errore("Raggiunto il numero massimo di tipologie di terreno.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                Return False
            End If
        Else
            db.tt2_nro = 1 : Call db.tt3_predef_terreno(0, CategoriaTerreno.NonCoesivo)
            db.st2_nro = 1 : Call db.st3_predef_stratigrafia(0)
        End If
        '
        For i = 0 To db.st2_nro - 1
            Call db.st3_allunga_stratigrafia(i)
        Next

        '
        ' Inizializzazione generale
        '
        db.qb2_nro = 4
        Call db.qb3_predef_scheda(0, 0)
        Call db.qb3_predef_scheda(1, 1)
        Call db.qb3_predef_scheda(2, 2)
        Call db.qb3_predef_scheda(3, 3)
        db.qs2_nro = 5
        Call db.qs3_predef_scheda(0, 0)
        Call db.qs3_predef_scheda(1, 1)
        Call db.qs3_predef_scheda(2, 2)
        Call db.qs3_predef_scheda(3, 3)
        Call db.qs3_predef_scheda(4, 4)
        db.ra2_nro = 3
        Call db.ra3_predef_scheda(0, 0)
        Call db.ra3_predef_scheda(1, 1)
        Call db.ra3_predef_scheda(2, 2)
        db.tr2_nro = 2
        Call db.tr3_predef_scheda(0, 0)
        Call db.tr3_predef_scheda(1, 1)
        db.ks2_nro = 2
        Call db.ks3_predef_scheda(0, 0)
        Call db.ks3_predef_scheda(1, 1)
        Call db.sd3_predef_ve(1, 1, 2, 0, 3, 1, 1, 2, 3, 4)
        Call db.pm3_schedaqb_assegna_predef()
        Call db.pm3_schedaqs_assegna_predef()
        Call db.pm3_schedara_assegna_predef()
        Call db.sd3_predef_or(1, 1, 1, 1, 1, 1, 1, 1)
        Call db.pm3_schedatr_assegna_predef()
        Call db.pm3_schedaks_assegna_predef()

        ' Code settings are reset to predefined ones, then the file's approach is applied: 0
        ' selects Approccio1, 1 Approccio2, any other value leaves no2_n08_appr unchanged. cc2_nro
        ' is zeroed so the file's cases start at index 0.
        Call db.vv3_predef_liquefazione()
        Call db.vv3_predef_caricocritico()
        Call db.vv3_predef_intcinematica()
        db.no2_norma = NormativaUtilizzata.NTC08
        Select Case efg.NormaNTC08.Approccio
            Case 0 : db.no2_n08_appr = ApproccioNTC08.Approccio1
            Case 1 : db.no2_n08_appr = ApproccioNTC08.Approccio2
        End Select
        Call db.no3_ntc08_predef_coef()
        db.no2_n08_cls_nro = 1
        Call db.no3_ntc08_predef_cls(0)
        db.no2_n08_bar_nro = 1
        Call db.no3_ntc08_predef_bar(0)
        db.no2_n08_acc_nro = 1
        Call db.no3_ntc08_predef_acc(0)
        Call db.no3_ntc08_predef_altro()
        db.cc2_orso = OrigineSollecitazioni.PuntiMaglia
        db.cc2_nro = 0

        '
        ' Importazione casi e sollecitazioni
        '
        Dim s03p As OmniaIS.SdcSestettoSol
        Dim s03l As OmniaIS.SdcSestettoSol
        Dim kcs As Integer
        Dim kse As Integer
        '
        s03p = New OmniaIS.SdcSestettoSol()
        s03l = New OmniaIS.SdcSestettoSol()
        ' Each file case becomes one db case with a single sextet; its NTC08 type maps to the db
        ' type, unknown types to Nessuno, and the type is written only when db3_aggiungi_caso
        ' returns 0.
        For kcs = 0 To efg.Casi.NumeroCasi - 1
            kse = -1
            '
            Select Case efg.Casi.Caso(kcs).TipoNTC08
                Case OmniaIS.Muri.EstMuriDatiCaso.TipoCasoNTC08.slu : kse = db.db3_aggiungi_caso(1) : If kse = 0 Then db.cc2_tipo(db.cc2_nro - 1) = TipoCaso.SLU
                Case OmniaIS.Muri.EstMuriDatiCaso.TipoCasoNTC08.slu_geo : kse = db.db3_aggiungi_caso(1) : If kse = 0 Then db.cc2_tipo(db.cc2_nro - 1) = TipoCaso.SLU_GEO
                Case OmniaIS.Muri.EstMuriDatiCaso.TipoCasoNTC08.sld : kse = db.db3_aggiungi_caso(1) : If kse = 0 Then db.cc2_tipo(db.cc2_nro - 1) = TipoCaso.SLD
                Case OmniaIS.Muri.EstMuriDatiCaso.TipoCasoNTC08.rara : kse = db.db3_aggiungi_caso(1) : If kse = 0 Then db.cc2_tipo(db.cc2_nro - 1) = TipoCaso.Rara
                Case OmniaIS.Muri.EstMuriDatiCaso.TipoCasoNTC08.frequente : kse = db.db3_aggiungi_caso(1) : If kse = 0 Then db.cc2_tipo(db.cc2_nro - 1) = TipoCaso.Frequente
                Case OmniaIS.Muri.EstMuriDatiCaso.TipoCasoNTC08.qp : kse = db.db3_aggiungi_caso(1) : If kse = 0 Then db.cc2_tipo(db.cc2_nro - 1) = TipoCaso.Quasi_Permamente
                Case Else : kse = db.db3_aggiungi_caso(1) : If kse = 0 Then db.cc2_tipo(db.cc2_nro - 1) = TipoCaso.Nessuno
            End Select
            '
            If kse >= 0 Then
                Select Case kse
                    Case 1 ' raggiunto il massimo numero di casi
                        eer.Errore("Raggiunto il numero massimo di casi.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                        Return False
                    Case 2 ' raggiunto il massimo numero di sestetti
                        eer.Errore("Raggiunto il numero massimo di sestetti.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                        Return False
                End Select
                ' Name and description are trimmed; the seismic flag is copied from the case.
                db.cc2_nome(db.cc2_nro - 1) = efg.Casi.Caso(kcs).Nome.Trim()
                db.cc2_desc(db.cc2_nro - 1) = efg.Casi.Caso(kcs).Descrizione.Trim()
                db.cc2_sism(db.cc2_nro - 1) = efg.Casi.Caso(kcs).SismaAttivo
                '
                ' Identificazione combinazione elementare
                '
                Dim k0 As Integer
                ' k0 walks mesh points in the row-by-row order of their creation, so both loops
                ' must use the same rows and npx_nmax. Every pile of a row receives the same row
                ' force.
                k0 = 0
                For mck = 0 To efg.Pali.NumeroFileDiPali - 1
                    For krow = 0 To npx_nmax - 1
                        ' The row force is put in pile axes with NorX = -Tag, NorZ = -Nor, MomY =
                        ' Mom and other components 0, then turned into global axes with the
                        ' point's beta and teta and rounded to two decimals.
                        s03l.NorX = -efg.Pali.Sollecitazioni(mck, kcs).Tag
                        s03l.NorY = 0
                        s03l.NorZ = -efg.Pali.Sollecitazioni(mck, kcs).Nor
                        s03l.MomX = 0
                        s03l.MomY = efg.Pali.Sollecitazioni(mck, kcs).Mom
                        s03l.MomZ = 0
                        Call Calcoli.soll_da_palo_a_glob(s03l, db.pm2_beta(k0), db.pm2_teta(k0), s03p)
                        Call db.cc3_soll_pm_Nx(db.cc2_nro - 1, 0, k0, Math.Round(s03p.NorX, 2))
                        Call db.cc3_soll_pm_Ny(db.cc2_nro - 1, 0, k0, Math.Round(s03p.NorY, 2))
                        Call db.cc3_soll_pm_Nz(db.cc2_nro - 1, 0, k0, Math.Round(s03p.NorZ, 2))
                        Call db.cc3_soll_pm_Mx(db.cc2_nro - 1, 0, k0, Math.Round(s03p.MomX, 2))
                        Call db.cc3_soll_pm_My(db.cc2_nro - 1, 0, k0, Math.Round(s03p.MomY, 2))
                        Call db.cc3_soll_pm_Mz(db.cc2_nro - 1, 0, k0, Math.Round(s03p.MomZ, 2))
                        k0 = k0 + 1
                    Next
                Next
            End If
            '
        Next

        ' Sisma
        db.no3_ntc08_predef_sisma()
        db.no2_n08_sism_loc = efg.NormaNTC08.SismaLocalita
        db.no2_n08_sism_lat = 0
        db.no2_n08_sism_lon = 0
        ' Nominal life is text in the file; a value that does not parse gives 0. Latitude and
        ' longitude are not taken from the file.
        If Not Double.TryParse(efg.NormaNTC08.SismaVitaNominale, db.no2_n08_sism_vn) Then db.no2_n08_sism_vn = 0
        db.no2_n08_sism_cu = OmniaIS.NorNTC14gen08.ClasseDUso.cu_0
        Select Case efg.NormaNTC08.SismaClasseDUso
            Case "I" : db.no2_n08_sism_cu = OmniaIS.NorNTC14gen08.ClasseDUso.cu_1
            Case "II" : db.no2_n08_sism_cu = OmniaIS.NorNTC14gen08.ClasseDUso.cu_2
            Case "III" : db.no2_n08_sism_cu = OmniaIS.NorNTC14gen08.ClasseDUso.cu_3
            Case "IV" : db.no2_n08_sism_cu = OmniaIS.NorNTC14gen08.ClasseDUso.cu_4
        End Select
        ' Topographic and soil categories are assigned straight from the file's values. The SLU
        ' type is set only for the exact strings SLV and SLC, ag is copied unchanged, and no
        ' serviceability seismic data come from this file.
        db.no2_n08_sism_ct = efg.NormaNTC08.SismaCategoriaTopografica
        db.no2_n08_sism_cs = efg.NormaNTC08.SismaCategoriaSottosuolo
        db.no2_n08_sism_slu_tsl = OmniaIS.NorNTC14gen08.TipoSLUSismico.nessuno
        If efg.NormaNTC08.SismaTipoSlu = "SLV" Then db.no2_n08_sism_slu_tsl = OmniaIS.NorNTC14gen08.TipoSLUSismico.slu_slv
        If efg.NormaNTC08.SismaTipoSlu = "SLC" Then db.no2_n08_sism_slu_tsl = OmniaIS.NorNTC14gen08.TipoSLUSismico.slu_slc
        db.no2_n08_sism_slu_f0 = efg.NormaNTC08.SismaF0
        db.no2_n08_sism_slu_ag = efg.NormaNTC08.SismaAg
        db.no2_n08_sism_sle_tsl = OmniaIS.NorNTC14gen08.TipoSLESismico.nessuno
        db.no2_n08_sism_sle_f0 = 0
        db.no2_n08_sism_sle_ag = 0

        '
        ' Finali
        '
        Call db.wz3_predef_0()
        Call db.wz3_predef_1()

        Return True

    End Function

    ''' <summary>
    ''' Lettura da file di "Tabulati Plinti".
    ''' </summary>
    ''' <param name="db"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ImportaDaISPlinti(ByVal db As DBPalificate, ByVal nf As String, _
                                       ByVal imps As Boolean, ByVal impc As Boolean, ByVal imst As Boolean, _
                                       ByVal eer As OmniaIS.IErrAscoltatore) As Boolean

        Dim efg As OmniaIS.Plinti.EstPlintiDati = New OmniaIS.Plinti.EstPlintiDati()
        Dim k0 As Integer
        Dim k1 As Integer

        ' Same name check and directory resolution as in ImportaDaISMuri, followed by the same
        ' existence, demo and read steps.
        If String.Compare(nf.ToLower(), "obtero_pt.tmp", False) <> 0 Then
            eer.Errore("Parametro filinp non corretto: " & nf & ".", OmniaIS.Err.LivelloErrore.bloccante_palificate)
            Return False
        Else
            nf = g_dp.DirProgra & System.IO.Path.DirectorySeparatorChar & nf
        End If

        If Not System.IO.File.Exists(nf) Then
            eer.Errore("Parametro filinp inesistente: " & nf & ".", OmniaIS.Err.LivelloErrore.bloccante_palificate)
            Return False
        ElseIf g_dp.DemoAttiva = True Then
            eer.Errore("Operazione non eseguibile in modalità DEMO.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
            Return False
        End If

        Try
            OmniaIS.XmlConv.XmlFileApriOggetto(nf, efg)
        Catch ex As Exception
            MessageBox.Show("Impossibile leggere il file " & nf & "." & Environment.NewLine & ex.Message, _
                            g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        ' db is cleared only after the file has been read; the gr2_dw_ include flags stored below
        ' are always False, whatever imps, impc and imst were.
        db.db3_db_azzera()

        db.gr2_desc = "Palificata da IS Plinti"
        db.gr2_orda = OrigineDati.PaliISPlinti
        db.gr2_dwm_idmg = -1
        db.gr2_dwm_nnvi = String.Empty
        db.gr2_dw_imps = False
        db.gr2_dw_impc = False
        db.gr2_dw_imst = False

        ' All counts start at 0 so pile types and mesh points come only from the file.
        db.pm2_nro = 0
        db.tc2_nro = 0
        db.tm2_nro = 0
        db.tv2_nro = 0
        db.tg2_nro = 0

        '
        ' Tipi di palo
        '
        Dim kpl() As Integer, tpl() As TipoPalo
        Dim tcp As TipoPalo, tki As Integer

        ' tpl and kpl map each file pile type to a db family and an index in it, so pile slots can
        ' refer to file types through PuntatPalo. Unknown type codes map to Nessuno and -1.
        ReDim tpl(0 To efg.NumeroTipoPalo - 1), kpl(0 To efg.NumeroTipoPalo - 1)
        For k0 = 0 To efg.NumeroTipoPalo - 1
            tcp = TipoPalo.Nessuno
            tki = -1
            Select Case efg.TipoPalo(k0).Tipo
                Case 0, 1, 2
                    ' Palo tradizionale/cls
                    Dim lun As Double, dmx As Double, taz As Integer
                    Dim tp3 As Integer
                    lun = efg.TipoPalo(k0).ClsLung : dmx = efg.TipoPalo(k0).ClsDiam
                    ' The single-line If gives taz equal to the file type for 0, 1 and 2, as in
                    ' the wall import.
                    taz = 0 : If efg.TipoPalo(k0).Tipo = 1 Then taz = 1 Else If efg.TipoPalo(k0).Tipo = 2 Then taz = 2
                    tp3 = db.tc3_trova_palo_(lun, dmx, dmx, taz, 0)
                    If tp3 < 0 Then
                        If db.tc2_nro >= 10 Then
                            eer.Errore("Raggiunto il numero massimo di tipologie di palo.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                            Return False
                        End If
                        Call db.tc3_aggiungi_palo()
                        db.tc2_desc(db.tc2_nro - 1) = String.Format("Tipo palo {0}", k0 + 1)
                        db.tc2_lun(db.tc2_nro - 1) = lun
                        db.tc2_db0(db.tc2_nro - 1) = dmx : db.tc2_db1(db.tc2_nro - 1) = dmx
                        db.tc2_tip(db.tc2_nro - 1) = taz
                        db.tc2_cls(db.tc2_nro - 1) = 0
                        db.tc2_bar(db.tc2_nro - 1) = 0
                        db.tc2_al_nc(db.tc2_nro - 1) = 0
                        ' AccCopriFerro, AccLongNum, AccLongFi, AccStaffePasso and AccStaffeFi are
                        ' copied into group 0 of the new type, with tc2_al_nc and tc2_at_nc set to
                        ' 0.
                        db.tc2_al_cf(db.tc2_nro - 1) = efg.TipoPalo(k0).AccCopriFerro
                        db.tc2_al_nf(db.tc2_nro - 1, 0) = efg.TipoPalo(k0).AccLongNum
                        db.tc2_al_fi(db.tc2_nro - 1, 0) = efg.TipoPalo(k0).AccLongFi
                        db.tc2_at_nc(db.tc2_nro - 1) = 0
                        db.tc2_at_ps(db.tc2_nro - 1, 0) = efg.TipoPalo(k0).AccStaffePasso
                        db.tc2_at_fi(db.tc2_nro - 1, 0) = efg.TipoPalo(k0).AccStaffeFi
                        tp3 = db.tc2_nro - 1
                    End If
                    tcp = TipoPalo.PaloCircolareCA : tki = tp3
                Case 3
                    ' Micropalo
                    Dim lun As Double, dei As Double, dee As Double, dep As Double
                    Dim tp3 As Integer
                    lun = efg.TipoPalo(k0).ClsLung
                    ' The three micropile values come from the single file diameter D: dei = 0.7
                    ' D, dee = 0.8 D, dep = D; e.g. D 20 gives 14, 16 and 20.
                    dei = efg.TipoPalo(k0).ClsDiam * 0.7
                    dee = efg.TipoPalo(k0).ClsDiam * 0.8
                    dep = efg.TipoPalo(k0).ClsDiam
                    tp3 = db.tm3_trova_palo_(lun, 0, dei, dee, dep, TipoAncoraggioFondazione.Aderenza, 1, 0, 0)
                    If tp3 < 0 Then
                        If db.tm2_nro >= 10 Then
                            eer.Errore("Raggiunto il numero massimo di tipologie di palo.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                            Return False
                        End If
                        Call db.tm3_aggiungi_palo()
                        db.tm2_desc(db.tm2_nro - 1) = String.Format("Tipo palo {0}", k0 + 1)
                        db.tm2_lun(db.tm2_nro - 1) = lun
                        db.tm2_lta(db.tm2_nro - 1) = 0
                        db.tm2_din(db.tm2_nro - 1) = dei : db.tm2_des(db.tm2_nro - 1) = dee : db.tm2_dpr(db.tm2_nro - 1) = dep
                        db.tm2_acc(db.tm2_nro - 1) = 0 : db.tm2_cls(db.tm2_nro - 1) = 0
                        db.tm2_taf(db.tm2_nro - 1) = TipoAncoraggioFondazione.Aderenza
                        db.tm2_prmi(db.tm2_nro - 1) = 1 : db.tm2_prme(db.tm2_nro - 1) = 0
                        db.tm2_ntri(db.tm2_nro - 1) = 0
                        db.tm2_tinr(db.tm2_nro - 1) = TipoIniezioneMicropalo.IniezioneIGU
                        tp3 = db.tm2_nro - 1
                    End If
                    tcp = TipoPalo.Micropalo : tki = tp3
            End Select
            tpl(k0) = tcp : kpl(k0) = tki
        Next
        ' Families without any file type get their predefined entry at index 0, so index 0 is
        ' valid in every family.
        If db.tc2_nro <= 0 Then db.tc2_nro = 1 : Call db.tc3_predef_palo(0)
        If db.tm2_nro <= 0 Then db.tm2_nro = 1 : Call db.tm3_predef_palo(0)
        If db.tv2_nro <= 0 Then db.tv2_nro = 1 : Call db.tv3_predef_palo(0)
        If db.tg2_nro <= 0 Then db.tg2_nro = 1 : Call db.tg3_predef_palo(0)

        '
        ' Creazione plinti
        '
        Dim k2 As Integer, k3 As Integer, k4 As Integer
        Dim pt2 As OmniaIS.G2dPunto, qi As Integer
        Dim ppd As Double, ppb As Double, npp As Integer
        Dim tcs As OmniaIS.G2dTrasf, pbt As Double, ppy As Double
        Dim pbe As Boolean, ppp As Integer
        Dim ptr As OmniaIS.G2dPunto, qj As Integer
        Dim tk1 As Integer, tk2 As Integer, tk3 As Integer

        ' Each cap centre yields its piles: TipoPlinto 1 reads PlintoQuadrato, 2
        ' PlintoRettangolare, any other value gives no piles. ppd and ppb shift the pile
        ' coordinates, e.g. QuadB 200 and QuadC 40 give ppd 60.
        For k2 = 0 To efg.NumeroPuntiMaglia - 1
            pt2 = New OmniaIS.G2dPunto(efg.PuntoMaglia(k2).CoordX, efg.PuntoMaglia(k2).CoordY)
            ppd = 0 : ppb = 0 : npp = 0
            Select Case efg.PuntoMaglia(k2).TipoPlinto
                Case 1
                    ' Plinto quadrato
                    tk1 = efg.PuntoMaglia(k2).IndicePlinto
                    npp = efg.PlintoQuadrato(tk1).NumeroPali
                    ppd = 0.5 * efg.PlintoQuadrato(tk1).QuadB - efg.PlintoQuadrato(tk1).QuadC
                    ppb = 0.5 * efg.PlintoQuadrato(tk1).QuadA - efg.PlintoQuadrato(tk1).QuadF
                Case 2
                    ' Plinto rettangolare
                    tk2 = efg.PuntoMaglia(k2).IndicePlinto
                    npp = efg.PlintoRettangolare(tk2).NumeroPali
                    ppd = 0.5 * efg.PlintoRettangolare(tk2).RettB - efg.PlintoRettangolare(tk2).RettC
                    ppb = 0.5 * efg.PlintoRettangolare(tk2).RettA - efg.PlintoRettangolare(tk2).RettF
            End Select
            tcs = Nothing
            ' A transform is built only for a non-zero rotation, around the cap centre, and is
            ' applied to the absolute pile position after the offsets.
            If efg.PuntoMaglia(k2).RotazionePlinto <> 0 Then
                tcs = New OmniaIS.G2dTrasf(efg.PuntoMaglia(k2).RotazionePlinto, pt2.x, pt2.y)
            End If
            For k3 = 0 To npp - 1
                ptr = OmniaIS.G2dPunto.Zero
                pbt = 0 : ppy = 0 : ppp = -1 : pbe = False
                Select Case efg.PuntoMaglia(k2).TipoPlinto
                    Case 1
                        ' Palo plinto quadrato
                        tk1 = efg.PuntoMaglia(k2).IndicePlinto
                        ptr.x = pt2.x + ppd + efg.PlintoQuadrato(tk1).DatiPalo(k3).PaloX
                        ptr.y = pt2.y + ppb + efg.PlintoQuadrato(tk1).DatiPalo(k3).PaloY
                        ppy = efg.PlintoQuadrato(tk1).DatiPalo(k3).PaloTeta
                        pbt = efg.PlintoQuadrato(tk1).DatiPalo(k3).PaloBeta
                        ppp = efg.PlintoQuadrato(tk1).DatiPalo(k3).PuntatPalo
                        pbe = efg.PlintoQuadrato(tk1).DatiPalo(k3).Incernierato
                    Case 2
                        ' Palo plinto rettangolare
                        tk2 = efg.PuntoMaglia(k2).IndicePlinto
                        ptr.x = pt2.x + ppd + efg.PlintoRettangolare(tk2).DatiPalo(k3).PaloX
                        ptr.y = pt2.y + ppb + efg.PlintoRettangolare(tk2).DatiPalo(k3).PaloY
                        ppy = efg.PlintoRettangolare(tk2).DatiPalo(k3).PaloTeta
                        pbt = efg.PlintoRettangolare(tk2).DatiPalo(k3).PaloBeta
                        ppp = efg.PlintoRettangolare(tk2).DatiPalo(k3).PuntatPalo
                        pbe = efg.PlintoRettangolare(tk2).DatiPalo(k3).Incernierato
                End Select
                ' A negative PuntatPalo makes no mesh point; otherwise it indexes tpl and kpl.
                ' Names keep the slot number, so a skipped slot leaves a gap, e.g. Palo 1 and Palo
                ' 3 without Palo 2.
                If ppp >= 0 Then
                    If Not (tcs Is Nothing) Then ptr = tcs.Trasforma(ptr)
                    Select Case db.db3_aggiungi_puntomaglia(Math.Round(ptr.x, 2), Math.Round(ptr.y, 2))
                        Case 1 ' raggiunto il massimo numero punti maglia
                            eer.Errore("Raggiunto il numero massimo di punti maglia.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                            Return False
                        Case 2 ' raggiunto il massimo numero di sestetti
                            eer.Errore("Raggiunto il numero massimo di sestetti.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                            Return False
                    End Select
                    db.pm2_nome(db.pm2_nro - 1) = String.Format("Plinto {0}, Palo {1}", k2 + 1, k3 + 1)
                    db.pm2_nodo3d(db.pm2_nro - 1) = -1
                    db.pm2_beta(db.pm2_nro - 1) = pbt : db.pm2_teta(db.pm2_nro - 1) = ppy
                    If pbe Then
                        db.pm2_vtpa(db.pm2_nro - 1) = VincoloTestaPalo.Cerniera
                    Else
                        db.pm2_vtpa(db.pm2_nro - 1) = VincoloTestaPalo.Incastro
                    End If
                    ' A slot referring to a file type with no db counterpart gets no pile type.
                    If tpl(ppp) <> TipoPalo.Nessuno AndAlso kpl(ppp) >= 0 Then db.db3_assegna_tipopalo(tpl(ppp), kpl(ppp), db.pm2_nro - 1)
                    '
                End If
            Next
        Next

        '
        ' Sezioni dei bicchieri e dei pilastri
        '
        db.se2_nro = 2
        db.se3_imposta_sezione_predefinita(0, FormaSezione.Circolare)
        db.se3_sezione_limiti(0, String.Empty, Nothing, Nothing)
        db.se3_imposta_sezione_predefinita(1, FormaSezione.Rettangolare)
        db.se3_sezione_limiti(1, String.Empty, Nothing, Nothing)
        '
        Dim nbr() As Integer
        Dim penz As Double, peny As Double
        ReDim nbr(0 To efg.NumeroBicchieriRastremati - 1)
        For k1 = 0 To efg.NumeroBicchieriRastremati - 1
            ' db3_aggiungi_sezione returns 1 when the section limit is reached; otherwise the new
            ' section is the last one, at se2_nro - 1.
            If db.db3_aggiungi_sezione(FormaSezione.Rettangolare) = 1 Then
                eer.Errore("Raggiunto il numero massimo di sezioni.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                Return False
            End If
            nbr(k1) = db.se2_nro - 1
            ' The a side takes RastrB and the b side RastrA.
            Call db.se3_qs_rett_a_imp(efg.BicchiereRastremato(k1).RastrB, nbr(k1), False)
            Call db.se3_qs_rett_b_imp(efg.BicchiereRastremato(k1).RastrA, nbr(k1), False)
            db.se2_desc(nbr(k1)) = String.Format("Da IS Plinti, bicchiere {0}", k1 + 1)
            ' Limits are computed to obtain the centroid, the section is moved so its centroid
            ' lies at the origin (centroid z 25, y 40 moves by -25, -40), and limits are
            ' recomputed for the moved shape. Every section kind below follows the same steps.
            db.se3_sezione_limiti(nbr(k1), String.Empty, Nothing, Nothing)
            penz = -db.se2_zbaG(nbr(k1))
            peny = -db.se2_ybaG(nbr(k1))
            Call db.se3_trasla_sezione(nbr(k1), penz, peny)
            db.se3_sezione_limiti(nbr(k1), String.Empty, Nothing, Nothing)
        Next
        '
        Dim plq() As Integer
        ReDim plq(0 To efg.NumeroPilastriQuadrati - 1)
        For k1 = 0 To efg.NumeroPilastriQuadrati - 1
            If db.db3_aggiungi_sezione(FormaSezione.Rettangolare) = 1 Then
                eer.Errore("Raggiunto il numero massimo di sezioni.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                Return False
            End If
            plq(k1) = db.se2_nro - 1
            Call db.se3_qs_rett_a_imp(efg.PilastroQuadrato(k1).QuadA, plq(k1), False)
            ' Square columns use QuadA for both sides.
            Call db.se3_qs_rett_b_imp(efg.PilastroQuadrato(k1).QuadA, plq(k1), False)
            db.se2_desc(plq(k1)) = String.Format("Da IS Plinti, pilastro {0} {1}", "quadrato", k1 + 1)
            db.se3_sezione_limiti(plq(k1), String.Empty, Nothing, Nothing)
            penz = -db.se2_zbaG(plq(k1))
            peny = -db.se2_ybaG(plq(k1))
            Call db.se3_trasla_sezione(plq(k1), penz, peny)
            db.se3_sezione_limiti(plq(k1), String.Empty, Nothing, Nothing)
        Next
        '
        Dim plr() As Integer
        ReDim plr(0 To efg.NumeroPilastriRettangolari - 1)
        For k1 = 0 To efg.NumeroPilastriRettangolari - 1
            If db.db3_aggiungi_sezione(FormaSezione.Rettangolare) = 1 Then
                eer.Errore("Raggiunto il numero massimo di sezioni.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                Return False
            End If
            plr(k1) = db.se2_nro - 1
            Call db.se3_qs_rett_a_imp(efg.PilastroRettangolare(k1).RettB, plr(k1), False)
            Call db.se3_qs_rett_b_imp(efg.PilastroRettangolare(k1).RettA, plr(k1), False)
            db.se2_desc(plr(k1)) = String.Format("Da IS Plinti, pilastro {0} {1}", "rettangolare", k1 + 1)
            db.se3_sezione_limiti(plr(k1), String.Empty, Nothing, Nothing)
            penz = -db.se2_zbaG(plr(k1))
            peny = -db.se2_ybaG(plr(k1))
            Call db.se3_trasla_sezione(plr(k1), penz, peny)
            db.se3_sezione_limiti(plr(k1), String.Empty, Nothing, Nothing)
        Next
        '
        Dim plc() As Integer
        ReDim plc(0 To efg.NumeroPilastriCircolari - 1)
        For k1 = 0 To efg.NumeroPilastriCircolari - 1
            If db.db3_aggiungi_sezione(FormaSezione.Circolare) = 1 Then
                eer.Errore("Raggiunto il numero massimo di sezioni.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                Return False
            End If
            plc(k1) = db.se2_nro - 1
            Call db.se3_qs_circ_d_imp(efg.PilastroCircolare(k1).CircA, plc(k1), False)
            db.se2_desc(plc(k1)) = String.Format("Da IS Plinti, pilastro {0} {1}", "circolare", k1 + 1)
            db.se3_sezione_limiti(plc(k1), String.Empty, Nothing, Nothing)
            penz = -db.se2_zbaG(plc(k1))
            peny = -db.se2_ybaG(plc(k1))
            Call db.se3_trasla_sezione(plc(k1), penz, peny)
            db.se3_sezione_limiti(plc(k1), String.Empty, Nothing, Nothing)
        Next
        '
        Dim plf() As Integer
        ReDim plf(0 To efg.NumeroPilastriFormaLibera - 1)
        For k1 = 0 To efg.NumeroPilastriFormaLibera - 1
            If db.db3_aggiungi_sezione(FormaSezione.Poligonale) = 1 Then
                eer.Errore("Raggiunto il numero massimo di sezioni.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                Return False
            End If
            plf(k1) = db.se2_nro - 1
            ' Each free-form contour is copied as polygonal, with file x into z and y into y,
            ' vertex radius 0, and the section gets no bars.
            db.se2_ncon(plf(k1)) = efg.PilastroFormaLibera(k1).NumeroContorni
            For tk3 = 0 To db.se2_ncon(plf(k1)) - 1
                db.se2_tcon(plf(k1), tk3) = FormaContorno.Poligonale
                db.se2_nver(plf(k1), tk3) = efg.PilastroFormaLibera(k1).DatiContorno(tk3).NumVertici
                For tk1 = 0 To db.se2_nver(plf(k1), tk3) - 1
                    db.se2_zver(plf(k1), tk3, tk1) = efg.PilastroFormaLibera(k1).DatiContorno(tk3).Vertice(tk1).x
                    db.se2_yver(plf(k1), tk3, tk1) = efg.PilastroFormaLibera(k1).DatiContorno(tk3).Vertice(tk1).y
                    db.se2_rver(plf(k1), tk3, tk1) = 0
                Next
            Next
            db.se2_bwz(plf(k1)) = 0
            db.se2_bwy(plf(k1)) = 0
            db.se2_nrofer(plf(k1)) = 0 : Call db.se3_fer_svuota(plf(k1))
            db.se2_desc(plf(k1)) = String.Format("Da IS Plinti, forma libera {0}", k1 + 1)
            db.se3_sezione_limiti(plf(k1), String.Empty, Nothing, Nothing)
            penz = -db.se2_zbaG(plf(k1))
            peny = -db.se2_ybaG(plf(k1))
            Call db.se3_trasla_sezione(plf(k1), penz, peny)
            db.se3_sezione_limiti(plf(k1), String.Empty, Nothing, Nothing)
        Next

        '
        ' Definizione superficie di fondazione e carichi - qualora non si crei la platea di fondazione...
        '
        If efg.NumeroPuntiMaglia = 1 Then
            '
            Dim pcx2 As Double, pcy2 As Double
            Dim qhb As Double, qlu As Double, pux As Integer

            ' With a single cap, eo2_zppo and eo2_hstr come from that cap and the outline is its
            ' rectangle plus 15 per side: x spans B (qlu), y spans A (qhb). E.g. centre (0,0), A
            ' 200, B 300 give x -165 to 165 and y -115 to 115.
            db.eo2_zppo = efg.PuntoMaglia(0).CoordZ
            db.eo2_hstr = 0 : db.eo2_hmag = 0 : db.eo2_fmag = 0
            pcx2 = efg.PuntoMaglia(0).CoordX : pcy2 = efg.PuntoMaglia(0).CoordY
            qhb = 0 : qlu = 0
            Select Case efg.PuntoMaglia(0).TipoPlinto
                Case 1
                    ' Plinto quadrato
                    pux = efg.PuntoMaglia(0).IndicePlinto
                    db.eo2_hstr = efg.PlintoQuadrato(pux).QuadH
                    qhb = efg.PlintoQuadrato(pux).QuadA : qlu = efg.PlintoQuadrato(pux).QuadB
                Case 2
                    ' Plinto rettangolare
                    pux = efg.PuntoMaglia(0).IndicePlinto
                    db.eo2_hstr = efg.PlintoRettangolare(pux).RettH
                    qhb = efg.PlintoRettangolare(pux).RettA : qlu = efg.PlintoRettangolare(pux).RettB
            End Select
            db.eo2_desc = "Plinto"
            db.eo2_nver = 4
            db.eo2_xver(0) = Math.Round(pcx2 - 0.5 * qlu - 15, 2) : db.eo2_yver(0) = Math.Round(pcy2 + 0.5 * qhb + 15, 2)
            db.eo2_xver(1) = Math.Round(pcx2 + 0.5 * qlu + 15, 2) : db.eo2_yver(1) = Math.Round(pcy2 + 0.5 * qhb + 15, 2)
            db.eo2_xver(2) = Math.Round(pcx2 + 0.5 * qlu + 15, 2) : db.eo2_yver(2) = Math.Round(pcy2 - 0.5 * qhb - 15, 2)
            db.eo2_xver(3) = Math.Round(pcx2 - 0.5 * qlu - 15, 2) : db.eo2_yver(3) = Math.Round(pcy2 - 0.5 * qhb - 15, 2)
            db.eo2_npas = 0
            '
        ElseIf efg.NumeroPuntiMaglia > 1 Then
            '
            Dim eng As OmniaIS.G2dRett, pux As Integer
            ' With several caps, eo2_zppo is the lowest cap elevation and eo2_hstr the smallest
            ' height among square and rectangular caps, seeded from cap 0; the outline is the pile
            ' bounding box plus 15. With no caps neither branch runs and the cleared outline
            ' stays.
            eng = db.pm3_punti2d_ingombro_()
            db.eo2_zppo = efg.PuntoMaglia(0).CoordZ
            db.eo2_hstr = 0 : db.eo2_hmag = 0 : db.eo2_fmag = 0
            Select Case efg.PuntoMaglia(0).TipoPlinto
                Case 1
                    ' Plinto quadrato
                    pux = efg.PuntoMaglia(0).IndicePlinto
                    db.eo2_hstr = efg.PlintoQuadrato(pux).QuadH
                Case 2
                    ' Plinto rettangolare
                    pux = efg.PuntoMaglia(0).IndicePlinto
                    db.eo2_hstr = efg.PlintoRettangolare(pux).RettH
            End Select
            For k2 = 1 To efg.NumeroPuntiMaglia - 1
                db.eo2_zppo = Math.Min(efg.PuntoMaglia(k2).CoordZ, db.eo2_zppo)
                Select Case efg.PuntoMaglia(k2).TipoPlinto
                    Case 1
                        ' Plinto quadrato
                        pux = efg.PuntoMaglia(k2).IndicePlinto
                        db.eo2_hstr = Math.Min(db.eo2_hstr, efg.PlintoQuadrato(pux).QuadH)
                    Case 2
                        ' Plinto rettangolare
                        pux = efg.PuntoMaglia(k2).IndicePlinto
                        db.eo2_hstr = Math.Min(db.eo2_hstr, efg.PlintoRettangolare(pux).RettH)
                End Select
            Next
            db.eo2_desc = "Contorno complessivo plinti"
            db.eo2_nver = 4
            db.eo2_xver(0) = Math.Round(eng.MinX() - 15, 2) : db.eo2_yver(0) = Math.Round(eng.MaxY() + 15, 2)
            db.eo2_xver(1) = Math.Round(eng.MaxX() + 15, 2) : db.eo2_yver(1) = Math.Round(eng.MaxY() + 15, 2)
            db.eo2_xver(2) = Math.Round(eng.MaxX() + 15, 2) : db.eo2_yver(2) = Math.Round(eng.MinY() - 15, 2)
            db.eo2_xver(3) = Math.Round(eng.MinX() - 15, 2) : db.eo2_yver(3) = Math.Round(eng.MinY() - 15, 2)
        End If
        db.eo2_npas = 0
        ' One load point per cap, at its centre and at elevation eo2_zppo + eo2_hstr;
        ' db3_aggiungi_puntosoll returns 1 or 2 on the point or sextet limit, and the new point is
        ' at eo2_npas - 1.
        For k2 = 0 To efg.NumeroPuntiMaglia - 1
            pt2 = New OmniaIS.G2dPunto(efg.PuntoMaglia(k2).CoordX, efg.PuntoMaglia(k2).CoordY)
            Select Case db.db3_aggiungi_puntosoll(Math.Round(pt2.x, 2), Math.Round(pt2.y, 2), db.eo2_zppo + db.eo2_hstr)
                Case 1 ' raggiunto il massimo numero di punti soll
                    eer.Errore("Raggiunto il numero massimo di punti.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                    Return False
                Case 2 ' raggiunto il massimo numero di sestetti
                    eer.Errore("Raggiunto il numero massimo di sestetti.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                    Return False
            End Select
            ' TipoPilastro 1 to 5 picks the socket, square, rectangular, circular or free-form
            ' section through its index array; any other value uses section 1, the predefined
            ' rectangle. The rotation is converted from radians to degrees, e.g. π/2 gives 90.
            Select Case efg.PuntoMaglia(k2).TipoPilastro
                Case 1 : db.eo2_spas(db.eo2_npas - 1) = nbr(efg.PuntoMaglia(k2).IndicePilastro)
                Case 2 : db.eo2_spas(db.eo2_npas - 1) = plq(efg.PuntoMaglia(k2).IndicePilastro)
                Case 3 : db.eo2_spas(db.eo2_npas - 1) = plr(efg.PuntoMaglia(k2).IndicePilastro)
                Case 4 : db.eo2_spas(db.eo2_npas - 1) = plc(efg.PuntoMaglia(k2).IndicePilastro)
                Case 5 : db.eo2_spas(db.eo2_npas - 1) = plf(efg.PuntoMaglia(k2).IndicePilastro)
                Case Else : db.eo2_spas(db.eo2_npas - 1) = 1
            End Select
            db.eo2_rpas(db.eo2_npas - 1) = efg.PuntoMaglia(k2).RotazionePilastro * 180 / Math.PI
            db.eo2_dpas(db.eo2_npas - 1) = String.Format("Plinto {0}", k2 + 1)
            db.eo2_3pas(db.eo2_npas - 1) = -1
        Next

        '
        ' Prove SPT; viene usata anche preferenzialmente quella che definisce la stratigrafia...
        '
        Dim pspt() As OmniaIS.CtlProvaSpt
        Dim mk1 As Integer, nspt As Integer
        Dim ispt As Integer
        Dim jspt As Integer

        pspt = Nothing
        ' imps True loads only the local default SPT; otherwise every file SPT is loaded at its
        ' own index, so the file's test indexes are also db indexes.
        If imps Then
            ReDim pspt(0 To 0)
            pspt(0) = g_dp.CtlProvaSptPredefinitaLocale()
        Else
            ReDim pspt(0 To efg.Stratigrafie.NumeroProveSPT - 1)
            For mk1 = 0 To efg.Stratigrafie.NumeroProveSPT - 1
                pspt(mk1) = efg.Stratigrafie.ProvaSPT(mk1)
            Next
        End If
        If Not pspt Is Nothing AndAlso pspt.Length > 0 Then
            '
            ' Carica le proveSPT nel database
            '
            If pspt.Length >= 20 Then
                MessageBox.Show("Raggiunto il numero massimo di prove SPT.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            db.ps2_nro = pspt.Length
            For mk1 = 0 To db.ps2_nro - 1
                nspt = db.db3_leggi_ctlprovaspt(mk1, pspt(mk1))
                If nspt = 1 Then
                    eer.Errore("Raggiunto il numero massimo di punti.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                    Return False
                End If
            Next
            '
            ' Associa i primi pt.m.n. pt.m. con le prove SPT
            '
            ispt = 0
            For jspt = 0 To efg.NumeroPuntiMaglia - 1
                mk1 = 0
                Select Case efg.PuntoMaglia(jspt).TipoPlinto
                    Case 1
                        ' Plinto quadrato
                        qi = efg.PuntoMaglia(jspt).IndicePlinto
                        mk1 = efg.PlintoQuadrato(qi).NumeroPali
                    Case 2
                        ' Plinto rettangolare
                        qi = efg.PuntoMaglia(jspt).IndicePlinto
                        mk1 = efg.PlintoRettangolare(qi).NumeroPali
                End Select
                tk2 = Math.Max(efg.PuntoMaglia(jspt).IndiceStratigrafia, 0)
                tk1 = efg.Stratigrafie.StrIndiceProva(tk2)
                For k4 = 0 To mk1 - 1
                    qj = -1
                    Select Case efg.PuntoMaglia(jspt).TipoPlinto
                        Case 1
                            ' Palo plinto quadrato
                            qi = efg.PuntoMaglia(jspt).IndicePlinto
                            qj = efg.PlintoQuadrato(qi).DatiPalo(k4).PuntatPalo
                        Case 2
                            ' Palo plinto rettangolare
                            qi = efg.PuntoMaglia(jspt).IndicePlinto
                            qj = efg.PlintoRettangolare(qi).DatiPalo(k4).PuntatPalo
                    End Select
                    If qj >= 0 Then
                        If efg.Stratigrafie.StrTipoProva(tk2) = 1 AndAlso tk1 >= 0 Then
                            db.pm2_nspt(ispt) = 1 : db.pm2_ispt(ispt, 0) = tk1
                        End If
                        ispt = ispt + 1
                    End If
                Next
            Next
        End If

        '
        ' Prove CPT; viene usata anche preferenzialmente quella che definisce la stratigrafia...
        '
        Dim pcpt() As OmniaIS.CtlProvaCpt
        Dim ncpt As Integer
        Dim icpt As Integer
        Dim jcpt As Integer

        pcpt = Nothing
        If impc Then
            ReDim pcpt(0 To 0)
            pcpt(0) = g_dp.CtlProvaCptPredefinitaLocale()
        Else
            ReDim pcpt(0 To efg.Stratigrafie.NumeroProveCPT - 1)
            For mk1 = 0 To efg.Stratigrafie.NumeroProveCPT - 1
                pcpt(mk1) = efg.Stratigrafie.ProvaCPT(mk1)
            Next
        End If
        If Not pcpt Is Nothing AndAlso pcpt.Length > 0 Then
            '
            ' Carica le proveCPT nel database
            '
            If pcpt.Length >= 20 Then
                MessageBox.Show("Raggiunto il numero massimo di prove CPT.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            db.pc2_nro = pcpt.Length
            For mk1 = 0 To db.pc2_nro - 1
                ncpt = db.db3_leggi_ctlprovacpt(mk1, pcpt(mk1))
                If ncpt = 1 Then
                    eer.Errore("Raggiunto il numero massimo di punti.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                    Return False
                End If
            Next
            '
            ' Associa i primi pt.m.n. pt.m. con le prove CPT
            '
            icpt = 0
            ' Same walk as for SPT; here StrTipoProva 2 marks a CPT test.
            For jcpt = 0 To efg.NumeroPuntiMaglia - 1
                mk1 = 0
                Select Case efg.PuntoMaglia(jcpt).TipoPlinto
                    Case 1
                        ' Plinto quadrato
                        qi = efg.PuntoMaglia(jcpt).IndicePlinto
                        mk1 = efg.PlintoQuadrato(qi).NumeroPali
                    Case 2
                        ' Plinto rettangolare
                        qi = efg.PuntoMaglia(jcpt).IndicePlinto
                        mk1 = efg.PlintoRettangolare(qi).NumeroPali
                End Select
                tk2 = Math.Max(efg.PuntoMaglia(jcpt).IndiceStratigrafia, 0)
                tk1 = efg.Stratigrafie.StrIndiceProva(tk2)
                For k4 = 0 To mk1 - 1
                    qj = -1
                    Select Case efg.PuntoMaglia(jcpt).TipoPlinto
                        Case 1
                            ' Palo plinto quadrato
                            qi = efg.PuntoMaglia(jcpt).IndicePlinto
                            qj = efg.PlintoQuadrato(qi).DatiPalo(k4).PuntatPalo
                        Case 2
                            ' Palo plinto rettangolare
                            qi = efg.PuntoMaglia(jcpt).IndicePlinto
                            qj = efg.PlintoRettangolare(qi).DatiPalo(k4).PuntatPalo
                    End Select
                    If qj >= 0 Then
                        If efg.Stratigrafie.StrTipoProva(tk2) = 2 AndAlso tk1 >= 0 Then
                            db.pm2_ncpt(icpt) = 1 : db.pm2_icpt(icpt, 0) = tk1
                        End If
                        icpt = icpt + 1
                    End If
                Next
            Next
        End If

        '
        ' Stratigrafie; viene usata anche preferenzialmente quella che definisce la stratigrafia...
        '
        Dim pstr() As OmniaIS.CtlStratigrafia
        Dim nstr As Integer
        Dim istr As Integer
        Dim jstr As Integer

        pstr = Nothing
        ' Stratigraphies follow the SPT rule: the local default alone when imst is set, otherwise
        ' every file stratigraphy at its own index.
        If imst Then
            ReDim pstr(0 To 0)
            pstr(0) = g_dp.CtlStratigrafiaPredefinitaLocale()
        Else
            ReDim pstr(0 To efg.Stratigrafie.NumeroStratigrafie - 1)
            For mk1 = 0 To efg.Stratigrafie.NumeroStratigrafie - 1
                pstr(mk1) = efg.Stratigrafie.Stratigrafia(mk1)
            Next
        End If

        If Not pstr Is Nothing AndAlso pstr.Length > 0 Then
            '
            ' Carica le stratigrafie nel database
            '
            If pstr.Length >= 20 Then
                MessageBox.Show("Raggiunto il numero massimo di stratigrafie.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            ' tt2_nro is zeroed so soil types are rebuilt from the loaded stratigraphies; 1, 2 and
            ' 3 are the limits on strata, water tables and soil types.
            db.tt2_nro = 0
            db.st2_nro = pstr.Length
            For mk1 = 0 To pstr.Length - 1
                nstr = db.db3_leggi_ctlstratigrafia(mk1, pstr(mk1))
                If nstr = 1 Then
                    eer.Errore("Raggiunto il numero massimo di strati.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                    Return False
                ElseIf nstr = 2 Then
                    eer.Errore("Raggiunto il numero massimo di falde.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                    Return False
                ElseIf nstr = 3 Then
                    eer.Errore("Raggiunto il numero massimo di tipologie di terreno.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                    Return False
                End If
            Next
            '
            ' Associa i primi pt.m.n. pt.m. con le stratigrafie
            '
            istr = 0
            ' Each created mesh point gets its cap's stratigraphy index, negatives clamped to 0,
            ' walking points in the same order they were created.
            For jstr = 0 To efg.NumeroPuntiMaglia - 1
                mk1 = 0
                Select Case efg.PuntoMaglia(jstr).TipoPlinto
                    Case 1
                        ' Plinto quadrato
                        qi = efg.PuntoMaglia(jstr).IndicePlinto
                        mk1 = efg.PlintoQuadrato(qi).NumeroPali
                    Case 2
                        ' Plinto rettangolare
                        qi = efg.PuntoMaglia(jstr).IndicePlinto
                        mk1 = efg.PlintoRettangolare(qi).NumeroPali
                End Select
                tk2 = efg.PuntoMaglia(jstr).IndiceStratigrafia
                For k4 = 0 To mk1 - 1
                    qj = -1
                    Select Case efg.PuntoMaglia(jstr).TipoPlinto
                        Case 1
                            ' Palo plinto quadrato
                            qi = efg.PuntoMaglia(jstr).IndicePlinto
                            qj = efg.PlintoQuadrato(qi).DatiPalo(k4).PuntatPalo
                        Case 2
                            ' Palo plinto rettangolare
                            qi = efg.PuntoMaglia(jstr).IndicePlinto
                            qj = efg.PlintoRettangolare(qi).DatiPalo(k4).PuntatPalo
                    End Select
                    If qj >= 0 Then
                        db.pm2_ist(istr) = Math.Max(tk2, 0)
                        istr = istr + 1
                    End If
                Next
            Next
        Else
            db.tt2_nro = 1 : Call db.tt3_predef_terreno(0, CategoriaTerreno.NonCoesivo)
            db.st2_nro = 1 : Call db.st3_predef_stratigrafia(0)
        End If
        For k4 = 0 To db.st2_nro - 1
            Call db.st3_allunga_stratigrafia(k4)
        Next

        db.qb2_nro = 4
        Call db.qb3_predef_scheda(0, 0)
        Call db.qb3_predef_scheda(1, 1)
        Call db.qb3_predef_scheda(2, 2)
        Call db.qb3_predef_scheda(3, 3)
        db.qs2_nro = 5
        Call db.qs3_predef_scheda(0, 0)
        Call db.qs3_predef_scheda(1, 1)
        Call db.qs3_predef_scheda(2, 2)
        Call db.qs3_predef_scheda(3, 3)
        Call db.qs3_predef_scheda(4, 4)
        db.ra2_nro = 3
        Call db.ra3_predef_scheda(0, 0)
        Call db.ra3_predef_scheda(1, 1)
        Call db.ra3_predef_scheda(2, 2)
        db.tr2_nro = 2
        Call db.tr3_predef_scheda(0, 0)
        Call db.tr3_predef_scheda(1, 1)
        db.ks2_nro = 2
        Call db.ks3_predef_scheda(0, 0)
        Call db.ks3_predef_scheda(1, 1)
        Call db.sd3_predef_ve(1, 1, 2, 0, 3, 1, 1, 2, 3, 4)
        Call db.pm3_schedaqb_assegna_predef()
        Call db.pm3_schedaqs_assegna_predef()
        Call db.pm3_schedara_assegna_predef()
        Call db.sd3_predef_or(1, 1, 1, 1, 1, 1, 1, 1)
        Call db.pm3_schedatr_assegna_predef()
        Call db.pm3_schedaks_assegna_predef()

        Call db.vv3_predef_liquefazione()
        Call db.vv3_predef_caricocritico()
        Call db.vv3_predef_intcinematica()
        db.no2_norma = NormativaUtilizzata.NTC08
        ' Approach 0 selects Approccio1 and 1 selects Approccio2; any other value leaves
        ' no2_n08_appr as it was.
        Select Case efg.NormaNTC08.Approccio
            Case 0 : db.no2_n08_appr = ApproccioNTC08.Approccio1
            Case 1 : db.no2_n08_appr = ApproccioNTC08.Approccio2
        End Select
        Call db.no3_ntc08_predef_coef()
        db.no2_n08_cls_nro = 1
        Call db.no3_ntc08_predef_cls(0)
        db.no2_n08_bar_nro = 1
        Call db.no3_ntc08_predef_bar(0)
        db.no2_n08_acc_nro = 1
        Call db.no3_ntc08_predef_acc(0)
        Call db.no3_ntc08_predef_altro()
        db.cc2_orso = OrigineSollecitazioni.PuntiMaglia
        db.cc2_nro = 0

        '
        ' Importazione casi e sollecitazioni
        '
        Dim s02p As OmniaIS.SdcSestettoSol
        Dim s02l As OmniaIS.SdcSestettoSol
        Dim kcs As Integer
        Dim kse As Integer
        Dim kqs As Integer
        '
        s02p = New OmniaIS.SdcSestettoSol()
        s02l = New OmniaIS.SdcSestettoSol()
        ' Each file case gets NumeroQuintetti sextets. Type codes 1, 10, 5, 2, 3 and 4 map to SLU,
        ' SLU_GEO, SLD, Rara, Frequente and Quasi_Permamente, all others to Nessuno; the type is
        ' written only when db3_aggiungi_caso returns 0.
        For kcs = 0 To efg.NumeroCasi - 1
            kqs = efg.Caso(kcs).NumeroQuintetti
            kse = -1
            '
            Select Case efg.Caso(kcs).Tipo
                Case 1 : kse = db.db3_aggiungi_caso(kqs) : If kse = 0 Then db.cc2_tipo(db.cc2_nro - 1) = TipoCaso.SLU
                Case 10 : kse = db.db3_aggiungi_caso(kqs) : If kse = 0 Then db.cc2_tipo(db.cc2_nro - 1) = TipoCaso.SLU_GEO
                Case 5 : kse = db.db3_aggiungi_caso(kqs) : If kse = 0 Then db.cc2_tipo(db.cc2_nro - 1) = TipoCaso.SLD
                Case 2 : kse = db.db3_aggiungi_caso(kqs) : If kse = 0 Then db.cc2_tipo(db.cc2_nro - 1) = TipoCaso.Rara
                Case 3 : kse = db.db3_aggiungi_caso(kqs) : If kse = 0 Then db.cc2_tipo(db.cc2_nro - 1) = TipoCaso.Frequente
                Case 4 : kse = db.db3_aggiungi_caso(kqs) : If kse = 0 Then db.cc2_tipo(db.cc2_nro - 1) = TipoCaso.Quasi_Permamente
                Case Else : kse = db.db3_aggiungi_caso(kqs) : If kse = 0 Then db.cc2_tipo(db.cc2_nro - 1) = TipoCaso.Nessuno
            End Select
            '
            If kse >= 0 Then
                Select Case kse
                    Case 1 ' raggiunto il massimo numero di casi
                        eer.Errore("Raggiunto il numero massimo di casi.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                        Return False
                    Case 2 ' raggiunto il massimo numero di sestetti
                        eer.Errore("Raggiunto il numero massimo di sestetti.", OmniaIS.Err.LivelloErrore.bloccante_palificate)
                        Return False
                End Select
                db.cc2_nome(db.cc2_nro - 1) = efg.Caso(kcs).Nome.Trim()
                db.cc2_desc(db.cc2_nro - 1) = efg.Caso(kcs).Descrizione.Trim()
                db.cc2_sism(db.cc2_nro - 1) = efg.Caso(kcs).SismaAttivo
            End If
            '
            Dim ns0 As Integer, ns1 As Integer
            Dim ns As Integer
            ' ns is the punto maglia index. It restarts at 0 for each sestetto ns0 and advances
            ' once per pile slot that has a point (PuntatPalo >= 0), across every plinth in file order.
            For ns0 = 0 To kqs - 1
                ns = 0
                For mk1 = 0 To efg.NumeroPuntiMaglia - 1
                    qj = 0
                    Select Case efg.PuntoMaglia(mk1).TipoPlinto
                        Case 1
                            ' Plinto quadrato
                            qi = efg.PuntoMaglia(mk1).IndicePlinto
                            qj = efg.PlintoQuadrato(qi).NumeroPali
                        Case 2
                            ' Plinto rettangolare
                            qi = efg.PuntoMaglia(mk1).IndicePlinto
                            qj = efg.PlintoRettangolare(qi).NumeroPali
                    End Select
                    For ns1 = 0 To qj - 1
                        ppp = -1
                        Select Case efg.PuntoMaglia(mk1).TipoPlinto
                            Case 1 : ppp = efg.PlintoQuadrato(qi).DatiPalo(ns1).PuntatPalo
                            Case 2 : ppp = efg.PlintoRettangolare(qi).DatiPalo(ns1).PuntatPalo
                        End Select
                        If ppp < 0 Then Continue For
                        ' Actions come per sextet ns0 and pile slot ns1; NorZ changes sign and the
                        ' rest is copied before the pile-to-global transform with the point's beta
                        ' and teta, then each component is rounded to two decimals.
                        s02l.NorX = efg.Azioni.AzioniPunto(mk1).AzioniCaso(kcs).AzioniPalo(ns0, ns1).NorX
                        s02l.NorY = efg.Azioni.AzioniPunto(mk1).AzioniCaso(kcs).AzioniPalo(ns0, ns1).NorY
                        s02l.NorZ = -efg.Azioni.AzioniPunto(mk1).AzioniCaso(kcs).AzioniPalo(ns0, ns1).NorZ
                        s02l.MomX = efg.Azioni.AzioniPunto(mk1).AzioniCaso(kcs).AzioniPalo(ns0, ns1).MomX
                        s02l.MomY = efg.Azioni.AzioniPunto(mk1).AzioniCaso(kcs).AzioniPalo(ns0, ns1).MomY
                        s02l.MomZ = efg.Azioni.AzioniPunto(mk1).AzioniCaso(kcs).AzioniPalo(ns0, ns1).MomZ
                        Call Calcoli.soll_da_palo_a_glob(s02l, db.pm2_beta(ns), db.pm2_teta(ns), s02p)
                        Call db.cc3_soll_pm_Nx(db.cc2_nro - 1, ns0, ns, Math.Round(s02p.NorX, 2))
                        Call db.cc3_soll_pm_Ny(db.cc2_nro - 1, ns0, ns, Math.Round(s02p.NorY, 2))
                        Call db.cc3_soll_pm_Nz(db.cc2_nro - 1, ns0, ns, Math.Round(s02p.NorZ, 2))
                        Call db.cc3_soll_pm_Mx(db.cc2_nro - 1, ns0, ns, Math.Round(s02p.MomX, 2))
                        Call db.cc3_soll_pm_My(db.cc2_nro - 1, ns0, ns, Math.Round(s02p.MomY, 2))
                        Call db.cc3_soll_pm_Mz(db.cc2_nro - 1, ns0, ns, Math.Round(s02p.MomZ, 2))
                        ns = ns + 1
                    Next
                Next
            Next
        Next

        ' Sisma
        db.no3_ntc08_predef_sisma()
        ' Location, coordinates, nominal life and use class are not taken from this file.
        ' Categories map one by one, soil only from A to D; no SLU type is set, F0 and ag are
        ' copied unchanged, and serviceability data stay zero.
        db.no2_n08_sism_loc = String.Empty
        db.no2_n08_sism_lat = 0
        db.no2_n08_sism_lon = 0
        db.no2_n08_sism_vn = 0
        db.no2_n08_sism_cu = OmniaIS.NorNTC14gen08.ClasseDUso.cu_0
        Select Case efg.NormaNTC08.SismaCategoriaTopografica
            Case OmniaIS.Plinti.EstPlintiDatiNormaNTC08.SismaCatTopoNTC08.ct01 : db.no2_n08_sism_ct = OmniaIS.NorNTC14gen08.CategoriaTopografica.ct_t1
            Case OmniaIS.Plinti.EstPlintiDatiNormaNTC08.SismaCatTopoNTC08.ct02 : db.no2_n08_sism_ct = OmniaIS.NorNTC14gen08.CategoriaTopografica.ct_t2
            Case OmniaIS.Plinti.EstPlintiDatiNormaNTC08.SismaCatTopoNTC08.ct03 : db.no2_n08_sism_ct = OmniaIS.NorNTC14gen08.CategoriaTopografica.ct_t3
            Case OmniaIS.Plinti.EstPlintiDatiNormaNTC08.SismaCatTopoNTC08.ct04 : db.no2_n08_sism_ct = OmniaIS.NorNTC14gen08.CategoriaTopografica.ct_t4
            Case Else : db.no2_n08_sism_ct = OmniaIS.NorNTC14gen08.CategoriaTopografica.nessuna
        End Select
        Select Case efg.NormaNTC08.SismaCategoriaSottosuolo
            Case OmniaIS.Plinti.EstPlintiDatiNormaNTC08.SismaCatSuoloNTC08.cs_A : db.no2_n08_sism_cs = OmniaIS.NorNTC14gen08.CategoriaSottosuolo.cs_A
            Case OmniaIS.Plinti.EstPlintiDatiNormaNTC08.SismaCatSuoloNTC08.cs_B : db.no2_n08_sism_cs = OmniaIS.NorNTC14gen08.CategoriaSottosuolo.cs_B
            Case OmniaIS.Plinti.EstPlintiDatiNormaNTC08.SismaCatSuoloNTC08.cs_C : db.no2_n08_sism_cs = OmniaIS.NorNTC14gen08.CategoriaSottosuolo.cs_C
            Case OmniaIS.Plinti.EstPlintiDatiNormaNTC08.SismaCatSuoloNTC08.cs_D : db.no2_n08_sism_cs = OmniaIS.NorNTC14gen08.CategoriaSottosuolo.cs_D
            Case Else : db.no2_n08_sism_cs = OmniaIS.NorNTC14gen08.CategoriaSottosuolo.nessuna
        End Select
        db.no2_n08_sism_slu_tsl = OmniaIS.NorNTC14gen08.TipoSLUSismico.nessuno
        db.no2_n08_sism_slu_f0 = efg.NormaNTC08.SismaF0
        db.no2_n08_sism_slu_ag = efg.NormaNTC08.SismaAg
        db.no2_n08_sism_sle_tsl = OmniaIS.NorNTC14gen08.TipoSLESismico.nessuno
        db.no2_n08_sism_sle_f0 = 0
        db.no2_n08_sism_sle_ag = 0

        '
        ' Finali
        '
        Call db.wz3_predef_0()
        Call db.wz3_predef_1()

        Return True

    End Function

End Module
