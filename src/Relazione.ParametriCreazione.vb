' Builds the calculation report for a pile foundation as an OmniaIS.RelRelazione, together with
' the settings that shape its pages and styles. Each accessor in the first region reads one report
' option from g_dp.ParGlo(1), and ParInteger(0) of that group chooses between the user's stored
' values and two built-in presets. rel_crea uses those accessors to decide which sections appear,
' then adds cover, synoptic table, regulation, material, project-data, drawing and calculation
' chapters in one fixed sequence. Paragraph, table and image styles are assigned only after all
' content has been added.
Partial Module Relazione

#Region "Macro funzioni per la lettura dei parametri di relazione"
    ''' <summary>
    ''' Every accessor in this region switches on ParInteger(0) of the same group. Mode 0 returns
    ''' the stored value at a fixed index, modes 1 and 2 return built-in constants, and any other
    ''' mode falls back to a default. Here mode 1 and unknown modes give 800 and mode 2 gives 400.
    ''' The result is passed to file_prop_pianoxy_totale when the plan drawing is produced.
    ''' </summary>
    Friend Function rel_par_i4_() As Integer
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParInteger(4)
            Case 1 : Return 800
            Case 2 : Return 400
            Case Else : Return 800
        End Select
    End Function
    ''' <summary>
    ''' Converted to Single and passed as the first numeric size of the plan image. Every non-user
    ''' mode yields 16.5, so only mode 0 can change it.
    ''' </summary>
    Friend Function rel_par_d0_() As Double
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParDouble(0)
            Case 1 : Return 16.5
            Case 2 : Return 16.5
            Case Else : Return 16.5
        End Select
    End Function
    ''' <summary>
    ''' Second numeric size of the plan image. Mode 2 gives 5.0, while mode 1 and unknown modes give
    ''' 10.0.
    ''' </summary>
    Friend Function rel_par_d1_() As Double
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParDouble(1)
            Case 1 : Return 10.0
            Case 2 : Return 5.0
            Case Else : Return 10.0
        End Select
    End Function
    ''' <summary>
    ''' Integer handed, together with rel_par_s0_, to the standard paragraph style at the end of
    ''' rel_crea. It is 12 in mode 1 and unknown modes and 10 in mode 2.
    ''' </summary>
    Friend Function rel_par_i1_() As Integer
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParInteger(1)
            Case 1 : Return 12
            Case 2 : Return 10
            Case Else : Return 12
        End Select
    End Function
    ''' <summary>
    ''' Integer for the standard table style; every non-user mode gives 8.
    ''' </summary>
    Friend Function rel_par_i2_() As Integer
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParInteger(2)
            Case 1 : Return 8
            Case 2 : Return 8
            Case Else : Return 8
        End Select
    End Function
    ''' <summary>
    ''' Integer for the standard image style; every non-user mode gives 8, the same as the table
    ''' style.
    ''' </summary>
    Friend Function rel_par_i3_() As Integer
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParInteger(3)
            Case 1 : Return 8
            Case 2 : Return 8
            Case Else : Return 8
        End Select
    End Function
    ''' <summary>
    ''' String shared by all three standard style assignments in rel_crea; every non-user mode
    ''' returns "Times New Roman".
    ''' </summary>
    Friend Function rel_par_s0_() As String
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParString(0)
            Case 1 : Return "Times New Roman"
            Case 2 : Return "Times New Roman"
            Case Else : Return "Times New Roman"
        End Select
    End Function
    ''' <summary>
    ''' Alone decides whether rel_dati_norma writes the regulation text, and together with
    ''' rel_par_b4_ decides whether the "Normativa" level-1 title appears. In mode 7 this returns
    ''' False while b4 returns True, so the title is written without the text.
    ''' </summary>
    Friend Function rel_par_b3_() As Boolean
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParBoolean(0)
            Case 1 : Return True
            Case 2 : Return False
            Case Else : Return False
        End Select
    End Function
    ''' <summary>
    ''' Gates the whole materials section and, with b3, the regulation title. It is True in mode 1
    ''' and unknown modes and False in mode 2.
    ''' </summary>
    Friend Function rel_par_b4_() As Boolean
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParBoolean(1)
            Case 1 : Return True
            Case 2 : Return False
            Case Else : Return True
        End Select
    End Function
    ''' <summary>
    ''' Stored at ParBoolean(2); True in mode 1 and unknown modes, False in mode 2.
    ''' </summary>
    Friend Function rel_par_b5_() As Boolean
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParBoolean(2)
            Case 1 : Return True
            Case 2 : Return False
            Case Else : Return True
        End Select
    End Function
    Friend Function rel_par_b6_() As Boolean
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParBoolean(3)
            Case 1 : Return True
            Case 2 : Return False
            Case Else : Return True
        End Select
    End Function
    ''' <summary>
    ''' Like b8, b9, b12, b14, b18, b20 and b22, this is True only under preset 1 and False under
    ''' preset 2 and unknown modes.
    ''' </summary>
    Friend Function rel_par_b7_() As Boolean
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParBoolean(4)
            Case 1 : Return True
            Case 2 : Return False
            Case Else : Return False
        End Select
    End Function
    Friend Function rel_par_b8_() As Boolean
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParBoolean(5)
            Case 1 : Return True
            Case 2 : Return False
            Case Else : Return False
        End Select
    End Function
    Friend Function rel_par_b9_() As Boolean
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParBoolean(6)
            Case 1 : Return True
            Case 2 : Return False
            Case Else : Return False
        End Select
    End Function
    ''' <summary>
    ''' Unlike most flags, this is True under both presets and False only for unknown modes. b11,
    ''' b13, b15, b16, b17, b19, b21 and b23 share that pattern.
    ''' </summary>
    Friend Function rel_par_b10_() As Boolean
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParBoolean(7)
            Case 1 : Return True
            Case 2 : Return True
            Case Else : Return False
        End Select
    End Function
    Friend Function rel_par_b11_() As Boolean
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParBoolean(8)
            Case 1 : Return True
            Case 2 : Return True
            Case Else : Return False
        End Select
    End Function
    Friend Function rel_par_b12_() As Boolean
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParBoolean(9)
            Case 1 : Return True
            Case 2 : Return False
            Case Else : Return False
        End Select
    End Function
    Friend Function rel_par_b13_() As Boolean
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParBoolean(10)
            Case 1 : Return True
            Case 2 : Return True
            Case Else : Return False
        End Select
    End Function
    ''' <summary>
    ''' Gates the plan-view drawing section of rel_crea, which only preset 1 turns on among the
    ''' non-user modes.
    ''' </summary>
    Friend Function rel_par_b14_() As Boolean
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParBoolean(11)
            Case 1 : Return True
            Case 2 : Return False
            Case Else : Return False
        End Select
    End Function
    ''' <summary>
    ''' First of three flags passed in order (b15, b16, b17) to the plan drawing routine.
    ''' </summary>
    Friend Function rel_par_b15_() As Boolean
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParBoolean(12)
            Case 1 : Return True
            Case 2 : Return True
            Case Else : Return False
        End Select
    End Function
    Friend Function rel_par_b16_() As Boolean
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParBoolean(13)
            Case 1 : Return True
            Case 2 : Return True
            Case Else : Return False
        End Select
    End Function
    Friend Function rel_par_b17_() As Boolean
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParBoolean(14)
            Case 1 : Return True
            Case 2 : Return True
            Case Else : Return False
        End Select
    End Function
    ''' <summary>
    ''' Passed through CDbl to the plan drawing routine; every non-user mode returns 1.0.
    ''' </summary>
    Friend Function rel_par_d2_() As Double
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParDouble(2)
            Case 1 : Return 1.0
            Case 2 : Return 1.0
            Case Else : Return 1.0
        End Select
    End Function
    Friend Function rel_par_d3_() As Double
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParDouble(3)
            Case 1 : Return 1.0
            Case 2 : Return 1.0
            Case Else : Return 1.0
        End Select
    End Function
    Friend Function rel_par_b18_() As Boolean
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParBoolean(15)
            Case 1 : Return True
            Case 2 : Return False
            Case Else : Return False
        End Select
    End Function
    Friend Function rel_par_b19_() As Boolean
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParBoolean(16)
            Case 1 : Return True
            Case 2 : Return True
            Case Else : Return False
        End Select
    End Function
    Friend Function rel_par_b20_() As Boolean
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParBoolean(17)
            Case 1 : Return True
            Case 2 : Return False
            Case Else : Return False
        End Select
    End Function
    Friend Function rel_par_b21_() As Boolean
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParBoolean(18)
            Case 1 : Return True
            Case 2 : Return True
            Case Else : Return False
        End Select
    End Function
    Friend Function rel_par_b22_() As Boolean
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParBoolean(19)
            Case 1 : Return True
            Case 2 : Return False
            Case Else : Return False
        End Select
    End Function
    Friend Function rel_par_b23_() As Boolean
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParBoolean(20)
            Case 1 : Return True
            Case 2 : Return True
            Case Else : Return False
        End Select
    End Function
    ''' <summary>
    ''' This is the only accessor where preset 1 gives False and preset 2 gives True; unknown modes
    ''' give False.
    ''' </summary>
    Friend Function rel_par_b24_() As Boolean
        Select Case g_dp.ParGlo(1).ParInteger(0) 'rel_par_i0_
            Case 0 : Return g_dp.ParGlo(1).ParBoolean(21)
            Case 1 : Return False
            Case 2 : Return True
            Case Else : Return False
        End Select
    End Function

#End Region

    ''' <summary>
    ''' Convenience overload that takes the database, results and unit conventions from g_db, g_ri
    ''' and g_dp.UnitaMisura.
    ''' </summary>
    Friend Function rel_crea() As OmniaIS.RelRelazione
        Return rel_crea(g_db, g_ri, g_dp.UnitaMisura)
    End Function
    ''' <summary>
    ''' Each section is added by constructing a title or paragraph with rel or by calling a rel_*
    ''' helper, so the report order is the order of these statements. Moving a block moves its
    ''' section. The many reassignments of tit and par are not read afterwards.
    ''' </summary>
    Friend Function rel_crea(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal umcon As OmniaIS.UMisConvenzioni) As OmniaIS.RelRelazione
        Dim rel As New OmniaIS.RelRelazione

        'Copertina
        rel_copertina(db, umcon, rel)

        'tabella sinottica delle verifiche
        Dim tabver As OmniaIS.RelETabella = rel_veri_tabella(db, ri, -1, -1, -1)
        ' With -1 for all three selectors, rel_veri_tabella builds the synoptic table. If it
        ' returns Nothing, both the introductory sentence and the table are left out.
        If tabver IsNot Nothing Then
            Dim par As New OmniaIS.RelEParagrafo(rel)
            par.Inserisci("La seguente tabella riassume schematicamente tutte le verifiche eseguite")
            ' With three calculation cases the sentence continues " nei vari casi di calcolo
            ' definiti. ". With one case it simply closes with ". ".
            If db.cc2_nro > 1 Then
                par.Inserisci(" nei vari casi di calcolo definiti. ")
            Else : par.Inserisci(". ")
            End If
            par.Inserisci("Per ciascuna verifica è indicato il confronto tra resistenza di calcolo Rd ed azione di calcolo Sd, ed il relativo coefficiente di sicurezza fs.")
            ' A new paragraph is created before and after the table insertion, so the explanatory
            ' text, the table and whatever follows sit in separate elements.
            par = New OmniaIS.RelEParagrafo(rel)
            rel.EleInserisci(tabver)
            par = New OmniaIS.RelEParagrafo(rel)
        End If

        Dim tit As OmniaIS.RelETitolo
        'scrittura degli argomenti specifici
        'norma
        If rel_par_b3_() OrElse rel_par_b4_() Then
            ' The level-1 title is written if either flag is set, even though only b3 adds text
            ' beneath it.
            tit = New OmniaIS.RelETitolo("Normativa di riferimento.", 1, rel)
        End If
        If rel_par_b3_() Then rel_dati_norma(db, umcon, rel)

        'sisma
        Dim nc As Integer = db.cc3_numero_casi_sism_(True)
        ' Counts seismic cases (argument True). Only when at least one exists are the seismic
        ' action, liquefaction and kinematic interaction subsections written, each under its own
        ' level-3 title.
        If nc > 0 Then
            tit = New OmniaIS.RelETitolo("Sisma.", 2, rel)
            tit = New OmniaIS.RelETitolo("Azione sismica di progetto.", 3, rel)
            rel_dati_norma_sisma_azione(db, umcon, rel)
            tit = New OmniaIS.RelETitolo("Verifica a liquefazione.", 3, rel)
            rel_dati_norma_sisma_liquef(db, umcon, rel)
            tit = New OmniaIS.RelETitolo("Interazione cinematica.", 3, rel)
            rel_dati_norma_sisma_intcin(db, umcon, rel)
        End If

        'materiali
        If rel_par_b4_() Then
            tit = New OmniaIS.RelETitolo("Materiali.", 2, rel)

            'cls
            If db.tp3_ntc08_numero_cls_utilizzati_(True) > 0 Then
                ' Each material subsection appears only if the database reports at least one item
                ' of that kind in use. The whole group still requires rel_par_b4_.
                tit = New OmniaIS.RelETitolo("Calcestruzzo.", 3, rel)
                rel_dati_norma_materiali_cls(db, umcon, rel)
            End If
            'bar
            If db.tp3_ntc08_numero_bar_utilizzati_(True) > 0 Then
                tit = New OmniaIS.RelETitolo("Acciaio per C.A.", 3, rel)
                rel_dati_norma_materiali_bar(db, umcon, rel)
            End If
            'acc
            If db.tp3_ntc08_numero_acc_utilizzati_(True) > 0 Then
                tit = New OmniaIS.RelETitolo("Acciaio per carpenteria.", 3, rel)
                rel_dati_norma_materiali_acc(db, umcon, rel)
            End If
        End If

        'combinazioni dei carichi
        tit = New OmniaIS.RelETitolo("Combinazioni dei carichi.", 2, rel)
        rel_dati_norma_casi(db, umcon, rel)

        'dati progetto
        tit = New OmniaIS.RelETitolo("Dati del progetto.", 1, rel)
        'pali
        tit = New OmniaIS.RelETitolo("Tipi di palo.", 2, rel)
        rel_dati_pali(db, umcon, rel)
        'stratigrafie
        tit = New OmniaIS.RelETitolo("Stratigrafia.", 2, rel)
        rel_dati_strati(db, umcon, rel)
        'prove penetrometriche
        If db.pm3_numero_provespt_utilizzate_() > 0 OrElse db.pm3_numero_provecpt_utilizzate_() > 0 Then
            ' Written if either SPT or CPT tests are in use; rel_dati_prove receives no
            ' information about which one triggered it.
            tit = New OmniaIS.RelETitolo("Prove penetrometriche.", 2, rel)
            rel_dati_prove(db, umcon, rel)
        End If
        'punti maglia
        If db.pm2_nro > 1 Then
            ' A single mesh point produces no "Punti maglia" section; pm2_nro must be at least 2.
            tit = New OmniaIS.RelETitolo("Punti maglia.", 2, rel)
            rel_dati_puntimaglia(db, umcon, rel)
        End If

        'fondazione
        If db.eo2_nver > 0 OrElse (db.eo2_npas > 0 AndAlso db.cc2_orso = OrigineSollecitazioni.EntitaOscura) Then
            ' Written when eo2_nver is positive, or when eo2_npas is positive and the load origin
            ' is OrigineSollecitazioni.EntitaOscura.
            tit = New OmniaIS.RelETitolo("Fondazione.", 2, rel)
            rel_dati_entitaoscura(db, umcon, rel)
        End If

        'pianta palificata
        If rel_par_b14_() Then
            ' Requires rel_par_b14_; the drawing options come from b15–b17, d2 and i4, and the
            ' image size from d0 and d1.
            tit = New OmniaIS.RelETitolo("Vista in pianta della palificata.", 2, rel)
            Dim par As New OmniaIS.RelEParagrafo(rel)
            ' Path.GetTempFileName creates an empty temporary file and returns its path; the
            ' drawing routine then writes the plan into that file.
            Dim nomefiledisegno As String = System.IO.Path.GetTempFileName
            ' The two -1 arguments leave selection unrestricted in the same way as the synoptic
            ' table call above, and the background is Color.White.
            file_prop_pianoxy_totale(nomefiledisegno, db, ri, rel_par_b15_(), rel_par_b16_(), rel_par_b17_(), -1, -1, CDbl(rel_par_d2_()), rel_par_i4_(), Color.White)
            ' The file is embedded as a vector image scaled to fit the width, with the two Double
            ' sizes converted to Single.
            Dim img As New OmniaIS.RelEImmagine(nomefiledisegno, OmniaIS.RelImmagine.RelImgFormato.Vettoriale, OmniaIS.RelStileImm.RelDimImmagine.AdattaLarghezza, Convert.ToSingle(rel_par_d0_), Convert.ToSingle(rel_par_d1_), rel)
            ' The caption is attached to the image element, not written as a separate paragraph.
            img.DidInserisci("Vista in pianta delle palificata")
            ' A trailing paragraph separates the image from the next section.
            par = New OmniaIS.RelEParagrafo(rel)
        End If

        'azioni
        If rel_par_b22_() Then
            ' The actions section, including its title, appears only when rel_par_b22_ is True.
            tit = New OmniaIS.RelETitolo("Azioni.", 2, rel)
            'carichi
            rel_dati_azioni(db, umcon, rel)
        End If

        ' The level-1 calculation chapters are always written, whatever the flags are. The helpers
        ' that follow each receive the literal 2 as their last argument.
        tit = New OmniaIS.RelETitolo("Calcolo della capacità portante e curva di mobilitazione.", 1, rel)
        'tipologie
        If ri.tp2_nro > 1 Then
            ' The typology table is skipped when the results hold a single typology (tp2_nro of 1
            ' or less).
            rel_calc_tipologie(db, ri, umcon, rel)
        End If
        'portata
        rel_calc_portate(db, ri, umcon, rel, 2)

        tit = New OmniaIS.RelETitolo("Calcolo delle sollecitazioni.", 1, rel)
        'calcolo sollecitazioni
        rel_calc_soll(db, ri, umcon, rel, 2)

        tit = New OmniaIS.RelETitolo("Verifiche geotecniche.", 1, rel)
        rel_calc_veri_geo(db, ri, umcon, rel, 2)

        tit = New OmniaIS.RelETitolo("Verifiche strutturali.", 1, rel)
        rel_calc_veri_str(db, ri, umcon, rel, 2)

        '--------------------------------------------------------------------------------------------------------------------
        'i 3 stili standard
        OmniaIS.Rel.AssegnaStileParagrafoStandard(rel, rel_par_i1_, rel_par_s0_)
        ' Styles are assigned after all content exists: rel_par_i1_, rel_par_i2_ and rel_par_i3_
        ' go to the paragraph, table and image styles respectively, and all three share the string
        ' from rel_par_s0_.
        OmniaIS.Rel.AssegnaStileTabellaStandard(rel, rel_par_i2_, rel_par_s0_)
        OmniaIS.Rel.AssegnaStileImmagineStandard(rel, rel_par_i3_, rel_par_s0_)
        ' The finished report is returned to the caller; nothing is written to disk here except
        ' the temporary drawing file.
        Return rel
    End Function

    ''' <summary>
    ''' Collects the cover texts into arrays and hands them to CreaCopertinaStandard, passing
    ''' Nothing for its fourth argument.
    ''' </summary>
    Friend Sub rel_copertina(ByVal db As DBPalificate, ByVal umcon As OmniaIS.UMisConvenzioni, ByVal rl As OmniaIS.RelRelazione)
        'definizione delle copertina
        'il titolo della tag indica quale gruppo viene scritto per ultimo (con stile ridotto)
        Dim titolo(0) As String
        ' An empty or null description gives a generic title, plural when there are several mesh
        ' points. For example, pm2_nro = 4 gives "Pali di fondazione" and pm2_nro = 1 gives "Palo
        ' di fondazione".
        If String.IsNullOrEmpty(db.gr2_desc) Then
            If db.pm2_nro > 1 Then titolo(0) = "Pali di fondazione" Else titolo(0) = "Palo di fondazione"
        Else : titolo(0) = db.gr2_desc
        End If
        ' The preamble has four entries, and only the first contains text.
        Dim preambolo() As String = New String() {"Relazione di Calcolo", "", "", ""}
        Dim dati(0) As String
        ' Time and date use the current culture's long formats, taken from two separate reads of
        ' Date.Now.
        dati(0) = Date.Now.ToLongTimeString & " " & Date.Now.ToLongDateString
        ' Four cover rows, each a label and a value separated by tabs. The name rows use two tabs
        ' and the description rows use one.
        Dim coltab(3) As String
        ' The same pm2_nro > 1 test as the title chooses "palificata" or "palo" wording. The name
        ' always comes from g_dp.NomeFile, not from db.
        If db.pm2_nro > 1 Then
            coltab(0) = String.Format("Nome palificata:{0}{0}{1}", vbTab, g_dp.NomeFile)
            coltab(1) = String.Format("Descrizione palificata:{0}{1}", vbTab, db.gr2_desc)
        Else
            coltab(0) = String.Format("Nome palo:{0}{0}{1}", vbTab, g_dp.NomeFile)
            coltab(1) = String.Format("Descrizione palo:{0}{1}", vbTab, db.gr2_desc)
        End If
        ' The verification method text is fixed and does not depend on db.
        coltab(2) = String.Format("Metodo di verifica:{0}{1}", vbTab, "Stati limite secondo NTC08")
        Dim simbm, simbc1, simbc2, simban, simboa As String
        ' All five unit symbols are requested with the default text option. They come from umcon,
        ' so they follow the caller's unit conventions.
        Dim opzsimb As OmniaIS.UMis.OpzTestoSimbolo = OmniaIS.UMis.OpzTestoSimbolo.Predefinito
        simbm = umcon.TestoSimbolo(OmniaIS.UMisConvenzioni.Tipologia.Lunghezza, opzsimb)
        simbc1 = umcon.TestoSimbolo(OmniaIS.UMisConvenzioni.Tipologia.AreaSpecifica, opzsimb)
        simbc2 = umcon.TestoSimbolo(OmniaIS.UMisConvenzioni.Tipologia.ForzaSpecifica, opzsimb)
        simban = umcon.TestoSimbolo(OmniaIS.UMisConvenzioni.Tipologia.ModuloMatriceAree, opzsimb)
        simboa = umcon.TestoSimbolo(OmniaIS.UMisConvenzioni.Tipologia.ModuloMatriceAree1, opzsimb)
        ' The symbols are joined with commas, without spaces, in the order length, specific area,
        ' specific force and the two area-matrix modules.
        coltab(3) = String.Format("Unità di misura, ove non indicate espressamente:{0}{1},{2},{3},{4},{5}", vbTab, simbm, simbc1, simbc2, simban, simboa)
        OmniaIS.Rel.CreaCopertinaStandard(rl, titolo, preambolo, Nothing, dati, coltab)

    End Sub

    Private Sub rel_dati_norma(ByVal db As DBPalificate, ByVal umcon As OmniaIS.UMisConvenzioni, ByVal rel As OmniaIS.RelRelazione)
        'indicazione di normativa e riferimenti di legge
        Dim rp As OmniaIS.RelEParagrafo = New OmniaIS.RelEParagrafo(rel)
        ' Each reference is placed in its own paragraph, created just before its text is inserted.
        rp.Inserisci("Il calcolo e la verifica sono eseguiti utilizzando i metodi usuali della Scienza delle Costruzioni, ed in conformità alle Normative e Leggi vigenti.")
        rp = New OmniaIS.RelEParagrafo(rel)
        rp.Inserisci(" - Legge 5/11/1971 n. 1086: Norme per la disciplina delle opere di conglomerato cementizio armato, normale e precompresso ed a struttura metallica.")
        rp = New OmniaIS.RelEParagrafo(rel)
        rp.Inserisci(" - Legge 2/2/1974 n. 64: Provvedimenti per le costruzioni con particolari prescrizioni per le zone sismiche.")
        rp = New OmniaIS.RelEParagrafo(rel)
        rp.Inserisci(" - C.N.R. 10024/86 del 23/7/1986: Analisi di strutture mediante elaboratore: impostazione e redazione delle relazioni di calcolo.")
        rp = New OmniaIS.RelEParagrafo(rel)
        rp.Inserisci(" - D.M. 14 gennaio 2008 (Norme tecniche per le costruzioni).")
        rp = New OmniaIS.RelEParagrafo(rel)
        rp.Inserisci(" - Circolare 2 febbraio 2009, n. 617, (Istruzioni per l'applicazione delle ""Nuove norme tecniche per le costruzioni"" di cui al decreto ministeriale 14 gennaio 2008.)")
        rp = New OmniaIS.RelEParagrafo(rel)
        ' The analysis type adds a closing explanation in the last paragraph. Any value other than
        ' the two handled cases leaves that paragraph empty.
        Select Case db.no2_n08_meta
            Case TipoAnalisiNTC08.SLUeSLEaiSoliPali
                rp.Inserisci("Si ritiene che la struttura di collegamento non sia messa in condizioni di collaborare significativamente, ")
                rp.Inserisci("perciò tutte le verifiche a SLU e SLE sono condotte con riferimento ai soli pali [6.4.3, 6.4.3.1, 6.4.3.2].")
            Case TipoAnalisiNTC08.SoloSLEaiSoliPali
                rp.Inserisci("I pali sono impiegati come riduttori di cedimento. ")
                rp.Inserisci("Le verifiche geotecniche a SLU sono garantite dalla sola struttura di collegamento (platea) posta a contatto con il terreno. ")
                rp.Inserisci("Ai pali è assegnata la sola funzione di riduzione e regolazione degli spostamenti (solo verifiche SLE) [6.4.3, 6.4.3.3].")
        End Select
    End Sub

End Module
