' Refreshes the main window's menu, toolbar combos, grids, linked windows and drawing from the
' shared model data `g_db`, results `g_ri` and program parameters `g_dp`. CtrAggiorna drives the
' full refresh in a fixed order. The toolbar combos are rebuilt first because CtrAggiornaCar reads
' the mesh-point, case and sextet selection back from them through CtrLeggiSelezione. In each
' combo, item 0 "Tutti" means no single choice, and item k stands for 0-based index k-1. The
' highlight routines and CtrDisegnaCad share one temporary CAD layer and suspend drawing while
' they edit it.
Imports System.Math
Imports OmniaIS
Imports OmniaIS.TheMath
Imports OmniaIS.Geo

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    'Aggiornamento del contenuto dei controlli dell'interfaccia utente
    Private Sub CtrAggiorna(ByVal ownf As Form)
        ' The title is set first. The calls that follow depend on order: CtrAggiornaTool must run
        ' before CtrAggiornaCar, because the load grids use the combo selection that it restores
        ' or resets.
        Me.Text = g_dp.IntestazioneProgramma
        CtrAggiornaMenu()
        CtrAggiornaTool()
        CtrAggiornaGra()
        CtrAggiornaPma()
        CtrAggiornaEos()
        CtrAggiornaCar()
        ' ownf is the form that asked for the refresh, if any, so that CtrAggiornaOF can leave
        ' that form out.
        CtrAggiornaOF(ownf)
    End Sub
    'Aggiornamento del controllo CtrMenu
    Private Sub CtrAggiornaMenu()
        ' Solution update is offered only for the two Dolmen data origins; CtrAggiornaPma uses the
        ' same test to unlock grid column 9.
        If (g_db.gr2_orda = OrigineDati.MacroguscioDolmen OrElse _
            g_db.gr2_orda = OrigineDati.VincoliDolmen) Then
            m_file_aggsol.Enabled = True
        Else
            m_file_aggsol.Enabled = False
        End If
    End Sub
    'Aggiornamento del controllo CtrTool
    Private Sub CtrAggiornaTool()
        Dim ipma As Integer
        Dim icas As Integer
        Dim ises As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        ' The current indices are read before any list is rebuilt, so the user's choice survives a
        ' refresh when it is still in range.
        ipma = c_tool_dis_pma.SelectedIndex
        icas = c_tool_dis_cas.SelectedIndex
        ises = c_tool_dis_ses.SelectedIndex
        'Combo riguardante i punti maglia
        c_tool_dis_pma.BeginUpdate()
        ' The list is rebuilt only when its size no longer matches "Tutti" plus one item per mesh
        ' point. The items are plain indices, so an equal count means equal content; e.g. pm2_nro
        ' = 3 gives "Tutti","0","1","2", a count of 4.
        If Not c_tool_dis_pma.Items.Count = g_db.pm2_nro + 1 Then
            c_tool_dis_pma.Items.Clear()
            c_tool_dis_pma.Items.Add("Tutti")
            For i = 0 To g_db.pm2_nro - 1
                c_tool_dis_pma.Items.Add(String.Format("{0}", i))
            Next
        End If
        ' An earlier index above 0 is kept only if it still fits the list. Otherwise the selection
        ' falls back to "Tutti" (0), or to -1 when the list is empty.
        If ipma > 0 AndAlso ipma < c_tool_dis_pma.Items.Count Then
            c_tool_dis_pma.SelectedIndex = ipma
        ElseIf c_tool_dis_pma.Items.Count > 0 Then
            ipma = 0
            c_tool_dis_pma.SelectedIndex = 0
        Else
            ipma = -1
            c_tool_dis_pma.SelectedIndex = -1
        End If
        c_tool_dis_pma.EndUpdate()
        'Combo riguardante i casi
        c_tool_dis_cas.BeginUpdate()
        ' The cases combo follows the same rule: one "Tutti" item plus one item per case
        ' (cc2_nro).
        If Not c_tool_dis_cas.Items.Count = g_db.cc2_nro + 1 Then
            c_tool_dis_cas.Items.Clear()
            c_tool_dis_cas.Items.Add("Tutti")
            For j = 0 To g_db.cc2_nro - 1
                c_tool_dis_cas.Items.Add(String.Format("{0}", j))
            Next
        End If
        ' The same restore-or-reset rule is applied. The resulting icas drives what the sextets
        ' combo below will hold.
        If icas > 0 AndAlso icas < c_tool_dis_cas.Items.Count Then
            c_tool_dis_cas.SelectedIndex = icas
        ElseIf c_tool_dis_cas.Items.Count > 0 Then
            icas = 0
            c_tool_dis_cas.SelectedIndex = 0
        Else
            icas = -1
            c_tool_dis_cas.SelectedIndex = -1
        End If
        c_tool_dis_cas.EndUpdate()
        'Combo riguardante i sestetti
        c_tool_dis_ses.BeginUpdate()
        ' With "Tutti" cases selected, the sextets combo offers only "Tutti", because sextets
        ' belong to a single case.
        If icas = 0 Then
            c_tool_dis_ses.Items.Clear()
            c_tool_dis_ses.Items.Add("Tutti")
            ises = 0
            c_tool_dis_ses.SelectedIndex = 0
        ElseIf icas > 0 Then
            ' Combo index icas stands for case icas-1. For example, icas = 2 looks up cc2_nses(1)
            ' and expects that many items plus "Tutti".
            If Not c_tool_dis_ses.Items.Count = g_db.cc2_nses(icas - 1) + 1 Then
                c_tool_dis_ses.Items.Clear()
                c_tool_dis_ses.Items.Add("Tutti")
                For k = 0 To g_db.cc2_nses(icas - 1) - 1
                    c_tool_dis_ses.Items.Add(String.Format("{0}", k))
                Next
            End If
            ' The earlier sextet index is kept if it is still valid for this case's list,
            ' otherwise it is reset to "Tutti".
            If ises > 0 AndAlso ises < c_tool_dis_ses.Items.Count Then
                c_tool_dis_ses.SelectedIndex = ises
            ElseIf c_tool_dis_ses.Items.Count > 0 Then
                ises = 0
                c_tool_dis_ses.SelectedIndex = 0
            Else
                ises = -1
                c_tool_dis_ses.SelectedIndex = -1
            End If
        Else
            ' With no case selected at all, the sextets combo is left empty.
            c_tool_dis_ses.Items.Clear()
            ises = -1
        End If
        c_tool_dis_ses.EndUpdate()
    End Sub
    'Aggiornamento del controllo CtrAlbNod
    Private Sub CtrAggiornaGra()
        ' With no data origin, the two tree nodes are unchecked. Find(...)(0) assumes that nodes
        ' with these keys exist in c_od_alb; an empty result would throw.
        If g_db.gr2_orda = OrigineDati.Nessuno Then
            c_od_alb.Nodes.Find("c_od_nod_pm_nndw", True)(0).Checked = False
            c_od_alb.Nodes.Find("c_od_nod_pas_nndw", True)(0).Checked = False
        End If
    End Sub
    'Aggiornamento del controllo CtrGriPma
    Private Sub CtrAggiornaPma()
        Dim ipm As Integer
        Dim val_sn As String

        ' The row count is set before the rows are filled, so every index 0..pm2_nro-1 written
        ' below exists in the grid.
        c_pma.GriNumRig = g_db.pm2_nro
        For ipm = 0 To g_db.pm2_nro - 1
            ' Row titles and the index columns show 1-based numbers, while the model arrays are
            ' 0-based.
            c_pma.GriTitoloRighe(ipm).Titolo = String.Format("{0}", ipm + 1)
            c_pma.GriTitoloRighe(ipm).Descrizione = String.Format("Punto maglia {0}, {1} {2}", ipm + 1, _
                                                                  g_db.tp3_testo_esteso_tipo_(g_db.pm2_tpa(ipm)), g_db.pm2_ipa(ipm) + 1)
            c_pma.GriValoreNumero(ipm, 0) = g_db.pm2_xpm(ipm)
            c_pma.GriValoreNumero(ipm, 1) = g_db.pm2_ypm(ipm)
            ' Column 2 holds a list index, not the enum value. Each pile type maps to a fixed
            ' position 0..3; a type that matches none of these cases leaves the cell's earlier
            ' index untouched.
            Select Case g_db.pm2_tpa(ipm)
                Case TipoPalo.PaloCircolareCA
                    c_pma.GriValoreIndice(ipm, 2) = 0
                Case TipoPalo.Micropalo
                    c_pma.GriValoreIndice(ipm, 2) = 1
                Case TipoPalo.PaloViteAcciaio
                    c_pma.GriValoreIndice(ipm, 2) = 2
                Case TipoPalo.PaloGenerico
                    c_pma.GriValoreIndice(ipm, 2) = 3
            End Select
            c_pma.GriValoreStringa(ipm, 3) = String.Format("{0}", g_db.pm2_ipa(ipm) + 1)
            c_pma.GriValoreNumero(ipm, 4) = g_db.pm2_beta(ipm)
            c_pma.GriValoreNumero(ipm, 5) = g_db.pm2_teta(ipm)
            ' Column 6 maps the pile-head restraint to list position 0 or 1, with no default case.
            Select Case g_db.pm2_vtpa(ipm)
                Case VincoloTestaPalo.Incastro
                    c_pma.GriValoreIndice(ipm, 6) = 0
                Case VincoloTestaPalo.Cerniera
                    c_pma.GriValoreIndice(ipm, 6) = 1
            End Select
            c_pma.GriValoreStringa(ipm, 7) = String.Format("{0}", g_db.pm2_ist(ipm) + 1)
            c_pma.GriValoreStringa(ipm, 8) = g_db.pm2_nome(ipm)
            ' Column 9 shows the 3D node, and it is editable only under the Dolmen origins tested
            ' below.
            c_pma.GriValoreStringa(ipm, 9) = String.Format("{0}", g_db.pm2_nodo3d(ipm))
        Next
        If g_db.gr2_orda = OrigineDati.MacroguscioDolmen OrElse _
            g_db.gr2_orda = OrigineDati.VincoliDolmen Then
            c_pma.GriTitoloColonne(9).SolaLettura = False
        Else
            c_pma.GriTitoloColonne(9).SolaLettura = True
        End If
    End Sub
    'Aggiornamento del controllo CtrGriEos
    Private Sub CtrAggiornaEos()
        Dim ivs As Integer
        Dim ips As Integer

        'Aggiornamento della griglia dei vertici superiori della FORMA LIBERA
        c_eosver.GriNumRig = g_db.eo2_nver
        ' The free-form vertices grid is sized to eo2_nver before this loop fills X and Y for each
        ' vertex.
        For ivs = 0 To g_db.eo2_nver - 1
            c_eosver.GriTitoloRighe(ivs).Titolo = String.Format("{0}", ivs + 1)
            c_eosver.GriTitoloRighe(ivs).Descrizione = String.Format("Vertice {0}", ivs + 1)
            c_eosver.GriValoreNumero(ivs, 0) = g_db.eo2_xver(ivs)
            c_eosver.GriValoreNumero(ivs, 1) = g_db.eo2_yver(ivs)
        Next
        'Aggiornamento della griglia dei punti di applicazione delle sollecitazioni
        c_eospas.GriNumRig = g_db.eo2_npas
        ' One row per load application point, with X, Y and Z, the 1-based eo2_spas index, and the
        ' eo2_rpas and eo2_dpas values.
        For ips = 0 To g_db.eo2_npas - 1
            c_eospas.GriTitoloRighe(ips).Titolo = String.Format("{0}", ips + 1)
            c_eospas.GriTitoloRighe(ips).Descrizione = String.Format("Vertice {0}", ips + 1)
            c_eospas.GriValoreNumero(ips, 0) = g_db.eo2_xpas(ips)
            c_eospas.GriValoreNumero(ips, 1) = g_db.eo2_ypas(ips)
            c_eospas.GriValoreNumero(ips, 2) = g_db.eo2_zpas(ips)
            c_eospas.GriValoreStringa(ips, 3) = String.Format("{0}", g_db.eo2_spas(ips) + 1)
            c_eospas.GriValoreNumero(ips, 4) = g_db.eo2_rpas(ips)
            c_eospas.GriValoreStringa(ips, 5) = g_db.eo2_dpas(ips)
        Next
        'Aggiornamento delle rimanenti proprieta' della FORMA LIBERA
        c_eos_zppo.NumValore = g_db.eo2_zppo
        c_eos_hstr.NumValore = g_db.eo2_hstr
        c_eos_hmag.NumValore = g_db.eo2_hmag
        c_eos_fmag.NumValore = g_db.eo2_fmag
    End Sub
    'Aggiornamento del controllo CtrGriCar
    Private Sub CtrAggiornaCar()
        Dim ipma As Integer
        Dim icas As Integer
        Dim ises As Integer
        Dim idx1 As Integer
        Dim idx2 As Integer
        Dim ipa As Integer
        Dim ips As Integer
        Dim rver As RisultatoVerificaPalo
        Dim frif As FsAzioni
        Dim nz0 As Double

        'Lettura della selezione
        ipma = -1 : icas = -1 : ises = -1
        ' The selection comes back as 0-based indices, with -1 meaning "Tutti" or nothing. The -1
        ' values set just above are overwritten there anyway.
        CtrLeggiSelezione(ipma, icas, ises)
        'Aggiornamento dei pulsanti opzione del gruppo ORSO (origine delle RISOLLECITAZIONI)
        Select Case g_db.cc2_orso
            Case OrigineSollecitazioni.PuntiMaglia
                c_orso_pm.Checked = True
            Case OrigineSollecitazioni.EntitaOscura
                c_orso_eo.Checked = True
        End Select
        'Aggiornamento della griglia delle sollecitazioni ESTERNE applicate in ingresso
        'alla teste dei singoli pali, nel sistema globale
        If icas < 0 OrElse ises < 0 Then
            ' Loads exist per case and per sextet, so without one specific case and sextet both
            ' grids are emptied and disabled. The method then returns before idx1 and idx2 are
            ' used.
            c_car_appl.GriNumRig = 0
            c_car_appl.Enabled = False
            c_car_calc.GriNumRig = 0
            c_car_calc.Enabled = False
            c_ten1_car.PanTitolo = "Selezionare un CASO ed un SESTETTO"
            c_ten2_car.PanTitolo = "Selezionare un CASO ed un SESTETTO"
            Exit Sub
        Else
            c_car_appl.Enabled = True
            c_car_calc.Enabled = True
            ' idx1..idx2 is the mesh-point range to list: one point when one is selected,
            ' otherwise all of them. For example, pm2_nro = 5 with "Tutti" gives 0..4 and five
            ' rows; ipma = 2 gives a single row at grid index ipa-idx1 = 0, titled "3".
            idx1 = ipma : idx2 = ipma
            If ipma < 0 Then
                idx1 = 0
                idx2 = g_db.pm2_nro - 1
            End If
            Select Case g_db.cc2_orso
                Case OrigineSollecitazioni.PuntiMaglia
                    c_ten1_car.PanTitolo = "Sollecitazioni ESTERNE applicate ai PUNTI MAGLIA (sis. glob.)"
                    ' Grid rows are indexed from 0 as ipa-idx1, while columns 1..6 hold Nz, Mx,
                    ' My, Nx, Ny, Mz for case icas and sextet ises.
                    c_car_appl.GriNumRig = idx2 - idx1 + 1
                    c_car_appl.GriTitoloColonne(0).Descrizione = "Indice del punto maglia"
                    For ipa = idx1 To idx2
                        c_car_appl.GriTitoloRighe(ipa - idx1).Titolo = String.Format("{0}", ipa + 1)
                        c_car_appl.GriTitoloRighe(ipa - idx1).Descrizione = String.Format("Punto maglia {0}", ipa + 1)
                        c_car_appl.GriValoreStringa(ipa - idx1, 0) = String.Format("{0}", ipa + 1)
                        c_car_appl.GriValoreNumero(ipa - idx1, 1) = g_db.cc3_soll_pm_Nz_(icas, ises, ipa)
                        c_car_appl.GriValoreNumero(ipa - idx1, 2) = g_db.cc3_soll_pm_Mx_(icas, ises, ipa)
                        c_car_appl.GriValoreNumero(ipa - idx1, 3) = g_db.cc3_soll_pm_My_(icas, ises, ipa)
                        c_car_appl.GriValoreNumero(ipa - idx1, 4) = g_db.cc3_soll_pm_Nx_(icas, ises, ipa)
                        c_car_appl.GriValoreNumero(ipa - idx1, 5) = g_db.cc3_soll_pm_Ny_(icas, ises, ipa)
                        c_car_appl.GriValoreNumero(ipa - idx1, 6) = g_db.cc3_soll_pm_Mz_(icas, ises, ipa)
                    Next
                Case OrigineSollecitazioni.EntitaOscura
                    c_ten1_car.PanTitolo = "Sollecitazioni ESTERNE applicate alla FORMA LIBERA (sis. glob.)"
                    ' In free-form mode the applied-load grid always lists every application
                    ' point, whatever mesh point is selected.
                    c_car_appl.GriNumRig = g_db.eo2_npas
                    c_car_appl.GriTitoloColonne(0).Descrizione = "Indice del punto di applicazione " & _
                                                                 "delle sollecitazioni"
                    For ips = 0 To g_db.eo2_npas - 1
                        c_car_appl.GriTitoloRighe(ips).Titolo = String.Format("{0}", ips + 1)
                        c_car_appl.GriTitoloRighe(ips).Descrizione = String.Format("Punto applicazione {0}", ips + 1)
                        c_car_appl.GriValoreStringa(ips, 0) = String.Format("{0}", ips + 1)
                        c_car_appl.GriValoreNumero(ips, 1) = g_db.cc3_soll_eo_Nz_(icas, ises, ips)
                        c_car_appl.GriValoreNumero(ips, 2) = g_db.cc3_soll_eo_Mx_(icas, ises, ips)
                        c_car_appl.GriValoreNumero(ips, 3) = g_db.cc3_soll_eo_My_(icas, ises, ips)
                        c_car_appl.GriValoreNumero(ips, 4) = g_db.cc3_soll_eo_Nx_(icas, ises, ips)
                        c_car_appl.GriValoreNumero(ips, 5) = g_db.cc3_soll_eo_Ny_(icas, ises, ips)
                        c_car_appl.GriValoreNumero(ips, 6) = g_db.cc3_soll_eo_Mz_(icas, ises, ips)
                    Next
            End Select

        End If
        'Aggiornamento della griglia delle sollecitazioni TOTALI calcolate, sul singolo
        'palo, nel sistema locale
        c_ten2_car.PanTitolo = "Sollecitazioni TOTALI calcolate, sul singolo palo (sis. loc.)"
        ' The results grid is read-only and always follows idx1..idx2, even when the applied loads
        ' above come from the free form.
        c_car_calc.GriSolaLettura = True
        c_car_calc.GriNumRig = idx2 - idx1 + 1
        c_car_calc.GriTitoloColonne(0).Descrizione = "Indice del punto maglia"
        For ipa = idx1 To idx2
            ' Cell colours are switched on first and switched off again below when the pile check
            ' gives neither a pass nor a fail.
            c_car_calc.GriTitoloRighe(ipa - idx1).UsaColoriCelle = True
            ' The pile's overall check result for this case and sextet picks the row colour: light
            ' green for Superata, orange-red for NonSuperata.
            rver = g_ri.pm3_ver_ok_tot_(g_db, icas, ises, ipa, RisultatoVerificaPalo.Nessuno)
            If rver = RisultatoVerificaPalo.Superata Then
                c_car_calc.GriTitoloRighe(ipa - idx1).ColSfondoCelle = Color.LightGreen
            ElseIf rver = RisultatoVerificaPalo.NonSuperata Then
                c_car_calc.GriTitoloRighe(ipa - idx1).ColSfondoCelle = Color.OrangeRed
            Else
                c_car_calc.GriTitoloRighe(ipa - idx1).UsaColoriCelle = False
            End If
            c_car_calc.GriTitoloRighe(ipa - idx1).Titolo = String.Format("{0}", ipa + 1)
            c_car_calc.GriTitoloRighe(ipa - idx1).Descrizione = String.Format("Punto maglia {0}", ipa + 1)
            c_car_calc.GriValoreStringa(ipa - idx1, 0) = String.Format("{0}", ipa + 1)
            ' Both corrections start at zero for every pile, so when the option below is off the
            ' computed values are shown unchanged.
            nz0 = 0
            Dim nz02 As Double = 0
            ' When the first boolean of the general-norms parameters is set, the pile weight
            ' (tp3_peso_ for this pile's type and index) and its angle pm2_teta are passed to
            ' soll_da_glob_a_palo_nz. That call yields nz0 and nz02.
            If g_dp.ParGlo(CInt(TipoParGlo.NormeGenerali)).ParBoolean(0) Then
                Dim peso_pal As Double
                peso_pal = g_db.tp3_peso_(g_db.pm2_tpa(ipa), g_db.pm2_ipa(ipa), False)
                frif = g_db.cc3_por_fsazioni_(icas)
                soll_da_glob_a_palo_nz(peso_pal, g_db.pm2_teta(ipa), nz0, nz02)
            End If
            ' nz02 is subtracted from the computed Nz, and nz0 from Nx on the line below. Mx, My,
            ' Ny and Mz are shown as they are.
            c_car_calc.GriValoreNumero(ipa - idx1, 1) = g_ri.pm3_soll_Nz_(icas, ises, ipa) - nz02
            c_car_calc.GriValoreNumero(ipa - idx1, 2) = g_ri.pm3_soll_Mx_(icas, ises, ipa)
            c_car_calc.GriValoreNumero(ipa - idx1, 3) = g_ri.pm3_soll_My_(icas, ises, ipa)
            c_car_calc.GriValoreNumero(ipa - idx1, 4) = g_ri.pm3_soll_Nx_(icas, ises, ipa) - nz0
            c_car_calc.GriValoreNumero(ipa - idx1, 5) = g_ri.pm3_soll_Ny_(icas, ises, ipa)
            c_car_calc.GriValoreNumero(ipa - idx1, 6) = g_ri.pm3_soll_Mz_(icas, ises, ipa)
        Next
    End Sub
    'Aggiornamento delle FINESTRE COLLEGATE ad OGGETTI del MODELLO PALIFICATE
    Private Sub CtrAggiornaOF(ByVal ownf As Form)
        'Aggiornamento della FINESTRA COLLEGATA ad un PARAMETRO del MODELLO
        If Not m_of_tpa Is Nothing AndAlso Not m_of_tpa Is ownf Then
            ' Each linked window that is open is asked to refresh itself, except ownf, so the
            ' window that started the update is not refreshed again by it. Every window below
            ' follows the same rule.
            m_of_tpa.OFAggiorna()
        End If
        'Aggiornamento della FINESTRA COLLEGATA ad una SEZIONE del MODELLO
        If Not m_of_sez Is Nothing AndAlso Not m_of_sez Is ownf Then
            m_of_sez.OFAggiorna()
        End If
        'Aggiornamento della FINESTRA COLLEGATA ad un TERRENO del MODELLO
        If Not m_of_tte Is Nothing AndAlso Not m_of_tte Is ownf Then
            m_of_tte.OFAggiorna()
        End If
        'Aggiornamento della FINESTRA COLLEGATA ad una STRATIGRAFIA del MODELLO
        If Not m_of_str Is Nothing AndAlso Not m_of_str Is ownf Then
            m_of_str.OFAggiorna()
        End If
        'Aggiornamento della FINESTRA COLLEGATA ad uno STRATO del MODELLO
        If Not m_of_spt Is Nothing AndAlso Not m_of_spt Is ownf Then
            m_of_spt.OFAggiorna()
        End If
        'Aggiornamento della FINESTRA COLLEGATA ad un CONTROLLO di STAMPA 
        If Not m_of_cpt Is Nothing AndAlso Not m_of_cpt Is ownf Then
            m_of_cpt.OFAggiorna()
        End If
        'Aggiornamento della FINESTRA COLLEGATA ad un CASO di CARICO del MODELLO
        If Not m_of_cas Is Nothing AndAlso Not m_of_cas Is ownf Then
            m_of_cas.OFAggiorna()
        End If
        'Aggiornamento della FINESTRA COLLEGATA ad un SESTETTO di SOLLECITAZIONI del MODELLO
        If Not m_of_sqb Is Nothing AndAlso Not m_of_sqb Is ownf Then
            m_of_sqb.OFAggiorna()
        End If
        'Aggiornamento della FINESTRA COLLEGATA alle SOLLECITAZIONI memorizzate nel MODELLO
        If Not m_of_sqs Is Nothing AndAlso Not m_of_sqs Is ownf Then
            m_of_sqs.OFAggiorna()
        End If
        'Aggiornamento della FINESTRA COLLEGATA ad un RISULTATO di ANALISI
        If Not m_of_sra Is Nothing AndAlso Not m_of_sra Is ownf Then
            m_of_sra.OFAggiorna()
        End If
        'Aggiornamento della FINESTRA COLLEGATA ad un RISULTATO di TABULAZIONE
        If Not m_of_srt Is Nothing AndAlso Not m_of_srt Is ownf Then
            m_of_srt.OFAggiorna()
        End If
        'Aggiornamento della FINESTRA COLLEGATA ad una STAMPA UTENTE di una CALCOLAZIONE
        If Not m_of_sks Is Nothing AndAlso Not m_of_sks Is ownf Then
            m_of_sks.OFAggiorna()
        End If
    End Sub
    'Lettura della selezione dei controlli dell'interfaccia utente
    Private Sub CtrLeggiSelezione(ByRef ipma As Integer,
                                  ByRef icas As Integer,
                                  ByRef ises As Integer)
        Dim lpma As Integer

        ' All three outputs start at -1. Any path that does not reach a valid parse leaves the
        ' "Tutti"/no-selection meaning.
        ipma = -1 : icas = -1 : ises = -1
        ' Index 0 is "Tutti", so only indices above 0 are parsed. The item text equals
        ' SelectedIndex-1; e.g. index 3 holds "2", giving ipma = 2.
        If Not c_tool_dis_pma.SelectedItem Is Nothing AndAlso c_tool_dis_pma.SelectedIndex > 0 Then
            If Integer.TryParse(c_tool_dis_pma.SelectedItem.ToString, lpma) Then
                If lpma >= 0 Then
                    ipma = lpma
                End If
            End If
        End If
        ' A null item (index -1) or "Tutti" leaves icas at -1. A sextet is read only after a valid
        ' case, so ises stays -1 whenever icas is -1.
        If Not c_tool_dis_cas.SelectedItem Is Nothing AndAlso Not c_tool_dis_cas.SelectedIndex = 0 Then
            ' TryParse writes icas straight away, even on failure, which is why the Else branch
            ' below resets it to -1.
            If Integer.TryParse(c_tool_dis_cas.SelectedItem.ToString, icas) AndAlso icas >= 0 Then
                If Not c_tool_dis_ses.SelectedItem Is Nothing AndAlso Not c_tool_dis_ses.SelectedIndex = 0 Then
                    ' A sextet item that does not parse, or parses negative, is turned back to -1;
                    ' TryParse would otherwise leave 0 there.
                    If Not Integer.TryParse(c_tool_dis_ses.SelectedItem.ToString, ises) OrElse ises < 0 Then
                        ises = -1
                    End If
                End If
            Else
                icas = -1
            End If
        End If
    End Sub
    'Aggiornamento dell'evidenziazione di un PUNTO MAGLIA
    Private Sub CtrEvidenziaPuntoMaglia(ByVal ipm As Integer, ByVal atr As Boolean)
        Dim odz As OpzDisegno

        ' A negative ipm removes the highlight. A valid one highlights that mesh point in the grid
        ' (when atr), in the drawing (only when the mesh-point layer is shown) and in the combo.
        If ipm >= 0 Then
            If atr Then
                c_pma.GriAttivaRiga(ipm)
            End If
            odz = CtrOpzDisegno()
            If odz.PuntiMaglia Then
                CtrDisegnaCadAggiungiPuntoMaglia(ipm, True)
            End If
            ' The +1 skips "Tutti"; ipm must stay below the combo's item count, or the assignment
            ' throws.
            c_tool_dis_pma.SelectedIndex = ipm + 1
        Else
            If atr Then
                c_pma.GriAttivaNulla()
            End If
            CtrDisegnaCadAggiungiPuntoMaglia(-1, True)
            ' Calling with -1 empties the temporary layer and selects "Tutti".
            c_tool_dis_pma.SelectedIndex = 0
        End If
    End Sub
    'Aggiornamento dell'evidenziazione di un PUNTO della FORMA LIBERA
    Private Sub CtrEvidenziaEntita(ByVal ilat As Integer,
                                   ByVal iver As Integer,
                                   ByVal atr As Boolean)
        Dim odz As OpzDisegno

        ' Both indices must be non-negative to highlight; only iver picks the grid row and the
        ' drawn vertex.
        If ilat >= 0 AndAlso iver >= 0 Then
            If atr Then
                c_eosver.GriAttivaRiga(iver)
            End If
            odz = CtrOpzDisegno()
            If odz.EntitaOscura Then
                CtrDisegnaCadAggiungiEntita(iver, True)
            End If
        Else
            If atr Then
                c_eosver.GriAttivaNulla()
            End If
            CtrDisegnaCadAggiungiEntita(-1, True)
        End If
    End Sub
    'Aggiornamento dell'evidenziazione di un PUNTO di una tabella SOLLECITAZIONI
    Private Sub CtrEvidenziaPuntoSoll(ByVal ipas As Integer, ByVal atr As Boolean)
        Dim odz As OpzDisegno

        ' Same pattern as the mesh points, on the application-points grid; no toolbar combo is
        ' involved here.
        If ipas >= 0 Then
            If atr Then
                c_eospas.GriAttivaRiga(ipas)
            End If
            odz = CtrOpzDisegno()
            If odz.PuntiSoll Then
                CtrDisegnaCadAggiungiPuntoSoll(ipas, True)
            End If
        Else
            If atr Then
                c_eospas.GriAttivaNulla()
            End If
            CtrDisegnaCadAggiungiPuntoSoll(-1, True)
        End If
    End Sub
    'Aggiornamento del disegno nel CtrMiniCad
    Private Sub CtrDisegnaCad(ByVal ott As Boolean)
        Dim odz As OpzDisegno

        ' Drawing stays suspended for the whole rebuild, so the control repaints once at the end,
        ' and all layers and styles are cleared before redrawing.
        c_cad.CadSospendiDisegno = True
        c_cad.CadSvuotaLivelliEStili()
        odz = CtrOpzDisegno()
        If odz.PuntiMaglia Then
            c_cad.CadLivelli.Attiva("PuntiMaglia")
            Disegni.dis_prop_pianoxy_puntimaglia(g_db, c_cad, True, odz.PuntiMagliaPalo, odz.PuntiMagliaInterazione,
                                                 odz.PuntiMagliaIndice, odz.PuntiMagliaNome, odz.PuntiMagliaNodoDol3d,
                                                 odz.PuntiMagliaSisRifLoc, odz.CoefficienteScalaTesti)
        End If
        If odz.EntitaOscura Then
            c_cad.CadLivelli.Attiva("EntitaOscura")
            Disegni.dis_prop_pianoxy_entitaoscura(g_db, c_cad, odz.EntitaOscuraVertici, odz.CoefficienteScalaTesti)
        End If
        If odz.PuntiSoll Then
            c_cad.CadLivelli.Attiva("PuntiSoll")
            Disegni.dis_prop_pianoxy_puntisoll(g_db, c_cad, odz.PuntiSollIndice, odz.PuntiSollNome, odz.PuntiSollNodoDol3d, odz.CoefficienteScalaTesti)
        End If
        ' The results/info layer is drawn when any of info, loads, or checks with at least one of
        ' its geotechnical or structural sub-options is on. The two check flags are passed already
        ' combined with Verifiche.
        If odz.PuntiMagliaInfo OrElse
            odz.Sollecitazioni OrElse
            (odz.Verifiche AndAlso (odz.VerificheGeo OrElse odz.VerificheStr)) Then
            c_cad.CadLivelli.Attiva("InfoVerifiche")
            Disegni.dis_prop_pianoxy_inforisultati(g_db, g_ri, c_cad, odz.PuntiMagliaInfo, odz.Sollecitazioni,
                                                   odz.Verifiche AndAlso odz.VerificheGeo,
                                                   odz.Verifiche AndAlso odz.VerificheStr,
                                                   odz.IndiceCaso, odz.IndiceSestetto, odz.CoefficienteScalaTesti)
        End If
        ' At most one colour map is drawn. The three settlement maps share dis_prop_mapcol_cedver,
        ' and the integer picks the variant: 1 isolated pile, 2 interaction, 3 total.
        If odz.MappeColoriAttiva = MappaColorata.SforzoNormale Then
            Disegni.dis_prop_mapcol_norz(g_db, g_ri, c_cad, odz.IndiceCaso, odz.IndiceSestetto,
                                            odz.MappeColoriLegenda, odz.CoefficienteScalaTesti)
        ElseIf odz.MappeColoriAttiva = MappaColorata.CedimentoVerticalePaloIsolato Then
            Disegni.dis_prop_mapcol_cedver(g_db, g_ri, c_cad, odz.IndiceCaso, odz.IndiceSestetto, 1,
                                            odz.MappeColoriLegenda, odz.CoefficienteScalaTesti)
        ElseIf odz.MappeColoriAttiva = MappaColorata.CedimentoVerticaleInterazione Then
            Disegni.dis_prop_mapcol_cedver(g_db, g_ri, c_cad, odz.IndiceCaso, odz.IndiceSestetto, 2,
                                            odz.MappeColoriLegenda, odz.CoefficienteScalaTesti)
        ElseIf odz.MappeColoriAttiva = MappaColorata.CedimentoVerticaleTotale Then
            Disegni.dis_prop_mapcol_cedver(g_db, g_ri, c_cad, odz.IndiceCaso, odz.IndiceSestetto, 3,
                                            odz.MappeColoriLegenda, odz.CoefficienteScalaTesti)
        ElseIf odz.MappeColoriAttiva = MappaColorata.FsCapacitaPortante Then
            Disegni.dis_prop_mapcol_fscappor(g_db, g_ri, c_cad, odz.IndiceCaso, odz.IndiceSestetto,
                                             odz.MappeColoriLegenda, odz.CoefficienteScalaTesti)
        End If
        ' With the trap active, all CAD nodes are re-enabled after the rebuild.
        If c_cad.CadTrappolaAttiva Then
            c_cad.CadNodiAttivaTutti()
        End If
        'Ottimizzazione della VISTA
        If ott Then
            ' The view is fitted to the contents only when the caller asks for it through ott.
            c_cad.CadVistaOttimizza()
        End If
        'Attivazione grafica della selezione
        If odz.PuntiMaglia Then
            ' The highlights are restored from each grid's selected row. sd = False is passed
            ' because drawing is already suspended here and must not be resumed early.
            CtrDisegnaCadAggiungiPuntoMaglia(c_pma.GriSelRig, False)
        End If
        If odz.EntitaOscura Then
            CtrDisegnaCadAggiungiEntita(c_eosver.GriSelRig, False)
        End If
        If odz.PuntiSoll Then
            CtrDisegnaCadAggiungiPuntoSoll(c_eospas.GriSelRig, False)
        End If
        ' Drawing resumes only after all layers and highlights are in place.
        c_cad.CadSospendiDisegno = False
    End Sub
    'Aggiornamento dell'evidenziazione di un PUNTO MAGLIA
    Private Sub CtrDisegnaCadAggiungiPuntoMaglia(ByVal ipm As Integer, ByVal sd As Boolean)
        ' The caller chooses through sd whether this routine suspends and resumes drawing itself.
        ' CtrDisegnaCad passes False because it already holds the suspension.
        If sd Then
            c_cad.CadSospendiDisegno = True
        End If
        'Aggiornamento del temporaneo del livello dei punti maglia
        c_cad.CadLivelli.Attiva("TemporaneoPuntiMaglia")
        ' The temporary layer is emptied each time, so at most one mesh point is highlighted at
        ' once.
        c_cad.CadSvuotaLivelloAttivo()
        ' An out-of-range index, -1 included, leaves the layer empty, which removes the highlight.
        ' The suspension is released before returning when this call set it.
        If ipm < 0 OrElse ipm >= g_db.pm2_nro Then
            If sd Then
                c_cad.CadSospendiDisegno = False
            End If
            Exit Sub
        End If
        Dim rifo0 As CadStileRetino
        Dim rifo1 As CadStileRetino
        c_cad.CadStili.AttivaStileTratto(1)
        'Punto 
        If Not c_cad.CadStili.ContieneStileRetino("SelezioneTemporaneaPuntiMaglia0") Then
            ' The hatch style is created once under a fixed name, then only re-activated on later
            ' calls. It uses colour parameter 10 with alpha 150, so the hatch is semi-transparent.
            rifo0 = c_cad.CadStili.AggiungiStileRetino("SelezioneTemporaneaPuntiMaglia0", True)
            rifo0.DimensioniStile = Cad.DimensioniStile.Spessore1
            rifo0.UsaRiempimento = True
            rifo0.Riempimento.Tipo = CadDatiTinta.TipoRetino.Motivo
            rifo0.Riempimento.MotivoColore = Col.AssegnaAlpha(g_dp.ParGlo(CInt(TipoParGlo.Colori)).ParColor(10), 150)
            rifo0.Riempimento.MotivoStile = CadDatiTinta.StileMotivo.Obliquo1_2_16
        Else
            c_cad.CadStili.AttivaStileRetino("SelezioneTemporaneaPuntiMaglia0")
        End If
        ' The outer hatched circle is sized with the pile's mean diameter for its type and index.
        c_cad.CadAggiungiCerchio(g_db.pm3_punto2d_(ipm), g_db.tp3_diametro_med_(g_db.pm2_tpa(ipm), g_db.pm2_ipa(ipm), False),
                                 String.Empty,
                                 Color.Black)
        ' The second style is a solid fill in the same colour parameter, also created once by
        ' name.
        If Not c_cad.CadStili.ContieneStileRetino("SelezioneTemporaneaPuntiMaglia1") Then
            rifo1 = c_cad.CadStili.AggiungiStileRetino("SelezioneTemporaneaPuntiMaglia1", True)
            rifo1.DimensioniStile = Cad.DimensioniStile.Spessore1
            rifo1.UsaRiempimento = True
            rifo1.Riempimento.Tipo = CadDatiTinta.TipoRetino.Colore
            rifo1.Riempimento.Colore = g_dp.ParGlo(CInt(TipoParGlo.Colori)).ParColor(10)
        Else
            c_cad.CadStili.AttivaStileRetino("SelezioneTemporaneaPuntiMaglia1")
        End If
        ' The inner solid circle has a fixed size taken from drawing parameter 4, independent of
        ' the pile.
        c_cad.CadAggiungiCerchio(g_db.pm3_punto2d_(ipm),
                                 g_dp.ParGlo(CInt(TipoParGlo.Disegno)).ParDouble(4),
                                 String.Empty,
                                 Color.Black)
        If sd Then
            c_cad.CadSospendiDisegno = False
        End If
    End Sub

End Class
