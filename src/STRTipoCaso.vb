Imports OmniaIS

#Region "CALCOLO SOLLECITAZIONI SU TUTTI I PALI, PER UN SINGOLO CASO"

''' <summary>
''' Solves one load case for every pile listed in m_lipm and stores displacements and forces in
''' m_ri.
''' </summary>
Friend Class PrxCalcolaSollTipoCaso

    Private m_db As DBPalificate
    Private m_ri As DBRisultati

    Private m_itpc As Integer
    Private m_lipm() As Integer
    Private m_ies As IMsgEsecuzione

    Friend Sub New(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal itpc As Integer, ByVal lipm() As Integer, ByVal ies As IMsgEsecuzione)
        m_db = db
        m_ri = ri
        m_itpc = itpc
        m_lipm = lipm
        m_ies = ies
    End Sub

    ''' <summary>
    ''' icas is 0-based; messages show it 1-based against cc2_nro.
    ''' </summary>
    Friend Sub Esegui(ByVal icas As Integer)

        Dim mdl As Fs3Modello
        Dim slv As Fs3Solutore
        Dim cut As Int32
        Dim nse As Int32 'Numero di sforzo di fatica attualmente in elaborazione.
        Dim nva As Int32
        Dim lam As Integer
        Dim ire As Double

        m_ies.MsgAscoltatore.Messaggio(String.Format("   Caso {0} di {1}.", icas + 1, m_db.cc2_nro), Msg.TipoMessaggio.Info)

        'PREPARA IL MODELLO.
        mdl = calc_soll_prepara_modello_palo_(m_db, m_ri, icas, m_itpc)

        ' A missing model, or a positive value from Controlla, logs a severe anomaly and leaves
        ' the case with no stored results.
        If mdl Is Nothing Then
            m_ies.MsgAscoltatore.Messaggio(String.Format("   Caso {0} di {1} - Errore nel modello FEM.", icas + 1, m_db.cc2_nro), Msg.TipoMessaggio.AnomaliaGrave) : Exit Sub
        Else
            cut = mdl.Controlla : If cut > 0 Then m_ies.MsgAscoltatore.Messaggio(String.Format("   Caso {0} di {1} - Errore nel modello FEM.", icas + 1, m_db.cc2_nro), Msg.TipoMessaggio.AnomaliaGrave) : Exit Sub
        End If

        'SOLUTORE E VERIFICA DELLE SOLLECITAZIONI SUL MODELLO.
        slv = New Fs3Solutore
        slv.Calcola(mdl)


        'INNESCA IL CALCOLO DELLE SOLLECITAZIONI A CARICO MASSIMO E SALVA I RISULTATI SU filiera.
        '  - Recupera la descrizione della varibile generatrice 'fl2_nse'.
        '  - Iterazione sui pali nel caso corrente, per calcolare le trave.

        'Iterazione sullo sforzo di fatica e recupero del file delle sollecitazioni periodiche.
        For nse = 0 To m_db.cc2_nses(icas) - 1

            'Iterazione sulla lista dei pali da modellare=pali da verificare.
            For lam = 0 To m_lipm.Length - 1

                ' The same model is reused for every pile and nse: loads are set, solved, then
                ' archived before the next pile overwrites them. With no nonlinear bar elements a
                ' single linear solve is used.
                calc_soll_imposta_soll_palo(m_db, m_ri, m_lipm(lam), icas, nse, mdl)

                'CONTROLLO DEL MODELLO: STATO DEL SOLUTORE.
                If mdl.NumeroEleAstaNonLin <= 0 Then

                    'CALCOLO: MODELLO LINEARE.
                    slv.Calcola(mdl, False, False, False, True)

                Else

                    'AVVIO DEL CALCOLO: MODELLO NON LINEARE.
                    nva = 0 : ire = 1.0 : slv.NonLineareAvvia(mdl, False)

                    'CONVERGENZA DELLE ITERAZIONI: MODELLO NON LINEARE.
                    Do While ire > 0.01 AndAlso nva < 200

                        ' ire starts at 1.0, so at least one iteration runs. The loop stops at a
                        ' residual of 0.01 or after 200 passes, and the results are archived in
                        ' either case.
                        ire = slv.NonLineareItera(mdl)
                        nva = nva + 1

                    Loop

                End If

                ' Displacements are stored before forces, both from the state just solved.
                calc_soll_archivia_spos_palo(m_db, m_ri, m_lipm(lam), icas, nse, mdl)
                calc_soll_archivia_soll_palo(m_db, m_ri, m_lipm(lam), icas, nse, mdl)

            Next lam

        Next nse

    End Sub

End Class

''' <summary>
''' Runs the structural checks on stored results, choosing the routine by pile type. Piles of any
''' other type are skipped without a message.
''' </summary>
Friend Class PrxVerificheStruTipoCaso

    Private m_db As DBPalificate
    Private m_ri As DBRisultati

    Private m_itpc As Integer
    Private m_lipm() As Integer
    Private m_ies As IMsgEsecuzione

    Friend Sub New(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal itpc As Integer, ByVal lipm() As Integer, ByVal ies As IMsgEsecuzione)
        m_db = db
        m_ri = ri
        m_itpc = itpc
        m_lipm = lipm
        m_ies = ies
    End Sub

    Friend Sub Esegui(ByVal icas As Integer)

        Dim lam As Integer
        Dim itp As TipoPalo

        m_ies.MsgAscoltatore.Messaggio(String.Format("   Caso {0} di {1}.", icas + 1, m_db.cc2_nro), Msg.TipoMessaggio.Info)

        For lam = 0 To m_lipm.Length - 1

            itp = m_db.pm2_tpa(m_lipm(lam))
            If itp = TipoPalo.PaloCircolareCA Then

                veri_strutturali_fus_tc(m_db, m_ri, m_lipm(lam), icas)

            ElseIf itp = TipoPalo.Micropalo Then

                veri_strutturali_fus_tm(m_db, m_ri, m_lipm(lam), icas)

            ElseIf itp = TipoPalo.PaloViteAcciaio Then

                veri_strutturali_fus_tv(m_db, m_ri, m_lipm(lam), icas)

            ElseIf itp = TipoPalo.PaloGenerico Then

                veri_strutturali_fus_tg(m_db, m_ri, m_lipm(lam), icas)

            End If

        Next lam

    End Sub

End Class

#End Region
