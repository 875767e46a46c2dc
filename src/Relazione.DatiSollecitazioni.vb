' Builds two report sections: the stress results for the mesh point and load case chosen by ims,
' and the geotechnical checks for each pile typology. rel_calc_soll_dati writes an opening
' sentence naming the extreme quantities, then an optional diagram, an optional table of actions
' at the pile head, and a table of values down the pile. For seismic cases with kinematic
' interaction it adds a table of moments at the layer interfaces. rel_calc_veri_geo adds titles
' for each typology and each of its checks, then passes every check to rel_calc_veri_geo_tverp,
' which routes it by check type. Elements go into rel in the order they are created, and the
' rel_par_ flags decide which parts appear.
Imports OmniaIS

Partial Module Relazione

#Region "DATI"

  ''' <summary>
  ''' Calcolo dei dati riguardanti le sollecitazioni sui pali.
  ''' </summary>
  ''' <param name="db">Database delle palificate.</param>
  ''' <param name="ri">Risultati delle palificate.</param>
  ''' <param name="umcon">Unita' di misura per le conversioni.</param>
  ''' <param name="rel">Relazione in cui scrivere.</param>
  ''' <param name="ims">Indici nel database per il calcolo.</param>
  ''' <remarks></remarks>
  Private Sub rel_calc_soll_dati(ByVal db As DBPalificate, _
                                 ByVal ri As DBRisultati, _
                                 ByVal umcon As UMisConvenzioni, _
                                 ByVal rel As RelRelazione, _
                                 ByVal ims As IndiciMaxSoll)
    Dim par As RelEParagrafo
    Dim imm As RelEImmagine
    Dim nf As String
    ' Passed unchanged to every unit-aware Inserisci call below, starting from the default text
    ' option.
    Dim old_soll As UMis.OpzTesto = UMis.OpzTesto.Predefinito
    ' Counts the phrases already written into the opening sentence, so that a comma goes before
    ' every phrase except the first.
    Dim svol As Integer
    Dim ip As Integer
    Dim itp As Integer
    Dim tab As RelETabella = Nothing
    Dim cel As RelTabCella = Nothing
    Dim rig As RelTabRiga = Nothing
    Dim nst As Integer
    Dim izprz As Integer
    Dim soll As TipoSollecitazionePalo
    Dim sol_min, sol_max As Double
    Dim iel_min, iel_max As Integer
    ' Output slots for the minmax queries. The per-section loop also reuses isz_max_max and
    ' isz_min_min, together with sol_zmin, as scratch outputs for single-value queries.
    Dim isz_min_min, isz_min_max, isz_max_min, isz_max_max As Integer
    Dim sol_zmin, sol_zmax As Double

    cel = Nothing
    par = Nothing

    ' Returns silently, with no error text, when ims holds none of the four type/sign pairs this
    ' routine can describe: compression, tension, absolute shear and absolute moment.
    If (Not ims.Contiene(TipoSollecitazionePalo.NorZ, Mat.Segno.Negativo) AndAlso
        Not ims.Contiene(TipoSollecitazionePalo.NorZ, Mat.Segno.Positivo) AndAlso
        Not ims.Contiene(TipoSollecitazionePalo.TagXYAss, Mat.Segno.Positivo) AndAlso
        Not ims.Contiene(TipoSollecitazionePalo.MomXYAss, Mat.Segno.Positivo)) Then
      Exit Sub
    End If

    ' A negative mesh point or case, or an empty type list, means the maxima were never computed.
    ' A red error paragraph replaces the section.
    If (ims.PuntoMaglia < 0 OrElse _
        ims.Caso < 0 OrElse _
        ims.NumeroTipoSol <= 0) Then
      par = New RelEParagrafo(rel)
      par.Inserisci("ERRORE: CALCOLO NON ESEGUITO", _
                    New RelStileTes(System.Drawing.Color.Red))
      Exit Sub
    End If

    '---------------------------------------
    'inizio con un piccolo paragrafo di testo
    ip = ims.PuntoMaglia
    ' The mesh point must map to a typology index. Both the section count nst and the section
    ' coordinates used in the vertical table are read through itp.
    itp = ri.pm2_itp(ip)
    If (itp < 0) Then
      par = New RelEParagrafo(rel)
      par.Inserisci("ERRORE: CALCOLO NON ESEGUITO", _
                    New RelStileTes(System.Drawing.Color.Red))
      Exit Sub
    End If
    ' nst sets how many rows the vertical table gets, one per section iz from 0 to nst - 1. Zero
    ' or fewer sections also counts as an error.
    nst = ri.tp2_prn(itp)
    If (nst <= 0) Then
      par = New RelEParagrafo(rel)
      par.Inserisci("ERRORE: CALCOLO NON ESEGUITO", _
                    New RelStileTes(System.Drawing.Color.Red))
      Exit Sub
    End If
    par = New RelEParagrafo(rel)
    par.Inserisci("I massimi valori di")
    svol = 0
    For iss As Integer = 0 To ims.NumeroTipoSol - 1
      soll = ims(iss)

      If (soll = TipoSollecitazionePalo.NorZ) Then
        If (ims.SegnoSol(iss) = Mat.Segno.Negativo) Then
          If (svol > 0) Then
            par.Inserisci(",")
          End If
          par.Inserisci(" Sforzo Normale di compressione", _
                        New RelStileTes(False, True))
          svol += 1
        ElseIf (ims.SegnoSol(iss) = Mat.Segno.Positivo) Then
          If (svol > 0) Then
            par.Inserisci(",")
          End If
          par.Inserisci(" Sforzo Normale di trazione", _
                        New RelStileTes(False, True))
          svol += 1
        End If
      ElseIf (soll = TipoSollecitazionePalo.TagXYAss) Then
        If (ims.SegnoSol(iss) = Mat.Segno.Positivo) Then
          If (svol > 0) Then
            par.Inserisci(",")
          End If
          par.Inserisci(" Taglio (in valore assoluto)", _
                        New RelStileTes(False, True))
          svol += 1
        End If
      ElseIf (soll = TipoSollecitazionePalo.MomXYAss) Then
        If (ims.SegnoSol(iss) = Mat.Segno.Positivo) Then
          If (svol > 0) Then
            par.Inserisci(",")
          End If
          par.Inserisci(" Momento flettente (in valore assoluto)", _
                        New RelStileTes(False, True))
          svol += 1
        End If
      End If
    Next
    ' Completes the sentence with the mesh point label, the load case label, and in brackets the
    ' extended text of that case's type.
    par.Inserisci(", si ottengono nel punto maglia ")
    par.Inserisci(db.pm3_sigla_punto_(ims.PuntoMaglia), _
                  New RelStileTes(False, True))
    par.Inserisci(", nel caso di carico ")
    par.Inserisci(db.cc3_sigla_caso_(ims.Caso), _
                  New RelStileTes(False, True))
    par.Inserisci(String.Format(" ({0}).", db.cc3_testo_esteso_tipo_(db.cc2_tipo(ims.Caso))))


    ' Optional diagram. file_prop_diag_soll_pm_ draws into the temporary file whose path
    ' GetTempFileName returned, and RelEImmagine then loads that path as a JPG sized by
    ' rel_par_d0_ and rel_par_d1_. The paragraph is created before the image, and an empty
    ' paragraph follows the caption.
    If (rel_par_b18_()) Then
      par = New RelEParagrafo(rel)
      nf = System.IO.Path.GetTempFileName()
      file_prop_diag_soll_pm_(nf, db, ri, ims.PuntoMaglia, ims.Caso, _
                              -1, True, True, True, True, True, _
                              False, _
                              rel_par_d2_(), rel_par_d3_(), rel_par_i4_(), System.Drawing.Color.White)
      imm = New RelEImmagine(nf, RelImmagine.RelImgFormato.JPG, RelStileImm.RelDimImmagine.AltezzaLarghezza, Convert.ToSingle(rel_par_d0_), Convert.ToSingle(rel_par_d1_), rel)
      imm.DidInserisci("Caratteristiche di sollecitazione lungo il palo ")
      imm.DidInserisci(String.Format("(punto maglia {0}, caso {1})", _
                      db.pm3_sigla_punto_(ims.PuntoMaglia), _
                      db.cc3_sigla_caso_(ims.Caso)))

      'Inserisco il paragrafo vuoto
      par = New RelEParagrafo(rel)
    End If

    ' rel_par_b19_ controls all the tables that follow. rel_par_b23_ additionally controls the
    ' first table, the one with the head actions.
    If rel_par_b19_() Then

      If rel_par_b23_() Then
        'tabella con i valori massimi (prima tabella)
        tab = New RelETabella(rel)
        rig = New RelTabRiga(tab)
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.SfoColore = Drawing.Color.LightGray
        cel.Inserisci("Azioni applicate in testa ", _
                      New RelStileTes(False, True))
        cel.Inserisci(String.Format("(punto maglia {0}, caso {1})", _
                   db.pm3_sigla_punto_(ims.PuntoMaglia), _
                   db.cc3_sigla_caso_(ims.Caso)), _
                      New RelStileTes(False, True))
        ' The title cell spans six columns, one for each of the quantity columns in the header row
        ' below.
        cel.IntervalloColonne = 6
        rig = New RelTabRiga(tab)
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.SfoColore = Drawing.Color.LightGray
        cel.Inserisci("N")
        cel.Inserisci("z", RelStileTes.RelPosTesto.Pedice)
        cel.Inserisci(UMisConvenzioni.Tipologia.Forza, umcon, old_soll)
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.SfoColore = Drawing.Color.LightGray
        cel.Inserisci("V")
        cel.Inserisci("x", RelStileTes.RelPosTesto.Pedice)
        cel.Inserisci(UMisConvenzioni.Tipologia.Forza, umcon, old_soll)
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.SfoColore = Drawing.Color.LightGray
        cel.Inserisci("V")
        cel.Inserisci("y", RelStileTes.RelPosTesto.Pedice)
        cel.Inserisci(UMisConvenzioni.Tipologia.Forza, umcon, old_soll)
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.SfoColore = Drawing.Color.LightGray
        cel.Inserisci("M")
        cel.Inserisci("x", RelStileTes.RelPosTesto.Pedice)
        cel.Inserisci(UMisConvenzioni.Tipologia.Momento, umcon, old_soll)
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.SfoColore = Drawing.Color.LightGray
        cel.Inserisci("M")
        cel.Inserisci("y", RelStileTes.RelPosTesto.Pedice)
        cel.Inserisci(UMisConvenzioni.Tipologia.Momento, umcon, old_soll)
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.SfoColore = Drawing.Color.LightGray
        cel.Inserisci("T")
        cel.Inserisci("z", RelStileTes.RelPosTesto.Pedice)
        cel.Inserisci(UMisConvenzioni.Tipologia.Momento, umcon, old_soll)
        rig = New RelTabRiga(tab)
        cel = New RelTabCella(rig)
        ' Each of the six cells is filled in the same order as the header columns Nz, Vx, Vy, Mx,
        ' My, Tz. The calls used are the Nz, Nx, Ny, Mx, My and Mz minmax queries, each with -1 as
        ' the third argument.
        ri.pm3_soll_Nz_minmax(db, ims.Caso, -1, ims.PuntoMaglia,
         sol_max, isz_max_max, isz_max_min, iel_max, sol_min,
         isz_min_max, isz_min_min, iel_min)
        ' Values within 0.0001 of zero are set to exactly 0.0, so a result of -0.00003 is printed
        ' as 0 and not as a tiny signed number.
        If (Math.Abs(sol_max) <= 0.0001) Then
          sol_max = 0.0
        End If
        If (Math.Abs(sol_min) <= 0.0001) Then
          sol_min = 0.0
        End If
        ' A negative element index from the query marks a failed lookup and prints ERRORE in red.
        ' Otherwise a range "max ÷ min" is printed when the two values differ by more than 0.0001,
        ' for example "120.5 ÷ 80". When max and min are both 50, only one value is printed.
        If (iel_min < 0 OrElse iel_max < 0) Then
          cel.Inserisci("ERRORE", New RelStileTes(Drawing.Color.Red))
        ElseIf (Math.Abs(sol_max - sol_min) > 0.0001) Then
          cel.Inserisci(sol_max, UMisConvenzioni.Tipologia.Forza, umcon, old_soll)
          cel.Inserisci("÷")
          cel.Inserisci(sol_min, UMisConvenzioni.Tipologia.Forza, umcon, old_soll)
        Else
          cel.Inserisci(sol_max, UMisConvenzioni.Tipologia.Forza, umcon, old_soll)
        End If
        cel = New RelTabCella(rig)
        ri.pm3_soll_Nx_minmax(db, ims.Caso, -1, ims.PuntoMaglia,
         sol_max, isz_max_max, isz_max_min, iel_max, sol_min,
         isz_min_max, isz_min_min, iel_min)
        ' Same snapping and range logic as the Nz cell, this time on the Nx results, shown under
        ' the Vx header.
        If (Math.Abs(sol_max) <= 0.0001) Then
          sol_max = 0.0
        End If
        If (Math.Abs(sol_min) <= 0.0001) Then
          sol_min = 0.0
        End If
        If (iel_min < 0 OrElse iel_max < 0) Then
          cel.Inserisci("ERRORE", New RelStileTes(Drawing.Color.Red))
        ElseIf (Math.Abs(sol_max - sol_min) > 0.0001) Then
          cel.Inserisci(sol_max, UMisConvenzioni.Tipologia.Forza, umcon, old_soll)
          cel.Inserisci("÷")
          cel.Inserisci(sol_min, UMisConvenzioni.Tipologia.Forza, umcon, old_soll)
        Else
          cel.Inserisci(sol_max, UMisConvenzioni.Tipologia.Forza, umcon, old_soll)
        End If
        cel = New RelTabCella(rig)
        ri.pm3_soll_Ny_minmax(db, ims.Caso, -1, ims.PuntoMaglia,
         sol_max, isz_max_max, isz_max_min, iel_max, sol_min,
         isz_min_max, isz_min_min, iel_min)
        ' Same logic on the Ny results, shown under the Vy header.
        If (Math.Abs(sol_max) <= 0.0001) Then
          sol_max = 0.0
        End If
        If (Math.Abs(sol_min) <= 0.0001) Then
          sol_min = 0.0
        End If
        If (iel_min < 0 OrElse iel_max < 0) Then
          cel.Inserisci("ERRORE", New RelStileTes(Drawing.Color.Red))
        ElseIf (Math.Abs(sol_max - sol_min) > 0.0001) Then
          cel.Inserisci(sol_max, UMisConvenzioni.Tipologia.Forza, umcon, old_soll)
          cel.Inserisci("÷")
          cel.Inserisci(sol_min, UMisConvenzioni.Tipologia.Forza, umcon, old_soll)
        Else
          cel.Inserisci(sol_max, UMisConvenzioni.Tipologia.Forza, umcon, old_soll)
        End If
        cel = New RelTabCella(rig)
        ri.pm3_soll_Mx_minmax(db, ims.Caso, -1, ims.PuntoMaglia, _
         sol_max, isz_max_max, isz_max_min, iel_max, sol_min, _
         isz_min_max, isz_min_min, iel_min)
        ' Same logic on the Mx results, formatted with moment units.
        If (Math.Abs(sol_max) <= 0.0001) Then
          sol_max = 0.0
        End If
        If (Math.Abs(sol_min) <= 0.0001) Then
          sol_min = 0.0
        End If
        If (iel_min < 0 OrElse iel_max < 0) Then
          cel.Inserisci("ERRORE", New RelStileTes(Drawing.Color.Red))
        ElseIf (Math.Abs(sol_max - sol_min) > 0.0001) Then
          cel.Inserisci(sol_max, UMisConvenzioni.Tipologia.Momento, umcon, old_soll)
          cel.Inserisci("÷")
          cel.Inserisci(sol_min, UMisConvenzioni.Tipologia.Momento, umcon, old_soll)
        Else
          cel.Inserisci(sol_max, UMisConvenzioni.Tipologia.Momento, umcon, old_soll)
        End If
        cel = New RelTabCella(rig)
        ri.pm3_soll_My_minmax(db, ims.Caso, -1, ims.PuntoMaglia, _
         sol_max, isz_max_max, isz_max_min, iel_max, sol_min, _
         isz_min_max, isz_min_min, iel_min)
        ' Same logic on the My results, formatted with moment units.
        If (Math.Abs(sol_max) <= 0.0001) Then
          sol_max = 0.0
        End If
        If (Math.Abs(sol_min) <= 0.0001) Then
          sol_min = 0.0
        End If
        If (iel_min < 0 OrElse iel_max < 0) Then
          cel.Inserisci("ERRORE", New RelStileTes(Drawing.Color.Red))
        ElseIf (Math.Abs(sol_max - sol_min) > 0.0001) Then
          cel.Inserisci(sol_max, UMisConvenzioni.Tipologia.Momento, umcon, old_soll)
          cel.Inserisci("÷")
          cel.Inserisci(sol_min, UMisConvenzioni.Tipologia.Momento, umcon, old_soll)
        Else
          cel.Inserisci(sol_max, UMisConvenzioni.Tipologia.Momento, umcon, old_soll)
        End If
        cel = New RelTabCella(rig)
        ri.pm3_soll_Mz_minmax(db, ims.Caso, -1, ims.PuntoMaglia, _
         sol_max, isz_max_max, isz_max_min, iel_max, sol_min, _
         isz_min_max, isz_min_min, iel_min)
        ' Same logic on the Mz results, shown under the Tz header with moment units.
        If (Math.Abs(sol_max) <= 0.0001) Then
          sol_max = 0.0
        End If
        If (Math.Abs(sol_min) <= 0.0001) Then
          sol_min = 0.0
        End If
        If (iel_min < 0 OrElse iel_max < 0) Then
          cel.Inserisci("ERRORE", New RelStileTes(Drawing.Color.Red))
        ElseIf (Math.Abs(sol_max - sol_min) > 0.0001) Then
          cel.Inserisci(sol_max, UMisConvenzioni.Tipologia.Momento, umcon, old_soll)
          cel.Inserisci("÷")
          cel.Inserisci(sol_min, UMisConvenzioni.Tipologia.Momento, umcon, old_soll)
        Else
          cel.Inserisci(sol_max, UMisConvenzioni.Tipologia.Momento, umcon, old_soll)
        End If
      End If

      'tabella con i valori lungo la verticale
      tab = New RelETabella(rel)
      rig = New RelTabRiga(tab)
      cel = New RelTabCella(rig)
      cel.StileCrea()
      cel.Stile.SfoColore = Drawing.Color.LightGray
      cel.Inserisci("Caratteristiche di sollecitazione lungo il palo ", _
                    New RelStileTes(False, True))
      cel.Inserisci(String.Format("(punto maglia {0}, caso {1})", _
                 db.pm3_sigla_punto_(ims.PuntoMaglia), _
                 db.cc3_sigla_caso_(ims.Caso)), _
                    New RelStileTes(False, True))
      ' The title spans the four columns z_loc, Nz, Vxy and Mxy.
      cel.IntervalloColonne = 4

      rig = New RelTabRiga(tab)
      cel = New RelTabCella(rig)
      cel.StileCrea()
      cel.Stile.SfoColore = Drawing.Color.LightGray
      cel.Inserisci("z")
      cel.Inserisci("loc", RelStileTes.RelPosTesto.Pedice)
      cel.Inserisci(UMisConvenzioni.Tipologia.Lunghezza, umcon, old_soll)
      cel = New RelTabCella(rig)
      cel.StileCrea()
      cel.Stile.SfoColore = Drawing.Color.LightGray
      cel.Inserisci("N")
      cel.Inserisci("z", RelStileTes.RelPosTesto.Pedice)
      cel.Inserisci(UMisConvenzioni.Tipologia.Forza, umcon, old_soll)
      cel = New RelTabCella(rig)
      cel.StileCrea()
      cel.Stile.SfoColore = Drawing.Color.LightGray
      cel.Inserisci("V")
      cel.Inserisci("xy", RelStileTes.RelPosTesto.Pedice)
      cel.Inserisci(UMisConvenzioni.Tipologia.Forza, umcon, old_soll)
      cel = New RelTabCella(rig)
      cel.StileCrea()
      cel.Stile.SfoColore = Drawing.Color.LightGray
      cel.Inserisci("M")
      cel.Inserisci("xy", RelStileTes.RelPosTesto.Pedice)
      cel.Inserisci(UMisConvenzioni.Tipologia.Momento, umcon, old_soll)
      For iz As Integer = 0 To nst - 1
        rig = New RelTabRiga(tab)
        cel = New RelTabCella(rig)
        ' The section coordinate is printed with its sign flipped, so a stored coordinate of -3.5
        ' appears as 3.5.
        cel.Inserisci(-ri.tp2_prz(itp, iz).Coordinata, _
                      UMisConvenzioni.Tipologia.Lunghezza, umcon, old_soll)

        cel = New RelTabCella(rig)
        ' Nz is queried per section iz as a min/max pair and shown with the same snapping, error
        ' and range rules as the head table. Here the error check uses the two returned section
        ' indices.
        ri.pm3_soll_minmax(db, ims.PuntoMaglia, iz, ims.Caso, _
         Module1.TipoSollecitazionePalo.NorZ, sol_zmax, isz_max_max, sol_zmin, isz_min_min)
        If (Math.Abs(sol_zmax) <= 0.0001) Then
          sol_zmax = 0.0
        End If
        If (Math.Abs(sol_zmin) <= 0.0001) Then
          sol_zmin = 0.0
        End If
        If (isz_max_max < 0 OrElse isz_min_min < 0) Then
          cel.Inserisci("ERRORE", New RelStileTes(Drawing.Color.Red))
        ElseIf (Math.Abs(sol_zmax - sol_zmin) > 0.0001) Then
          cel.Inserisci(sol_zmax, UMisConvenzioni.Tipologia.Forza, umcon, old_soll)
          cel.Inserisci("÷")
          cel.Inserisci(sol_zmin, UMisConvenzioni.Tipologia.Forza, umcon, old_soll)
        Else
          cel.Inserisci(sol_zmax, UMisConvenzioni.Tipologia.Forza, umcon, old_soll)
        End If

        cel = New RelTabCella(rig)
        ' Shear and moment are queried only as a single maximum of the absolute XY value, so these
        ' cells never show a range. sol_zmin and isz_min_min are reused only as scratch outputs.
        ri.pm3_soll_max(db, ims.PuntoMaglia, iz, ims.Caso, _
         Module1.TipoSollecitazionePalo.TagXYAss, sol_zmin, isz_min_min)
        If (Math.Abs(sol_zmin) <= 0.0001) Then
          sol_zmin = 0.0
        End If
        If (isz_min_min < 0) Then
          cel.Inserisci("ERRORE", New RelStileTes(Drawing.Color.Red))
        Else
          cel.Inserisci(sol_zmin, UMisConvenzioni.Tipologia.Forza, umcon, old_soll)
        End If

        cel = New RelTabCella(rig)
        ri.pm3_soll_max(db, ims.PuntoMaglia, iz, ims.Caso, _
         Module1.TipoSollecitazionePalo.MomXYAss, sol_zmin, isz_min_min)
        If (Math.Abs(sol_zmin) <= 0.0001) Then
          sol_zmin = 0.0
        End If
        If (isz_min_min < 0) Then
          cel.Inserisci("ERRORE", New RelStileTes(Drawing.Color.Red))
        Else
          cel.Inserisci(sol_zmin, UMisConvenzioni.Tipologia.Momento, umcon, old_soll)
        End If
      Next

      ' The interface table appears only when the load case is flagged seismic and the kinematic
      ' interaction method is anything other than Nessuno.
      If (db.cc2_sism(ims.Caso) AndAlso _
          db.vv2_ici_mcal <> Geo.MCalPaloIntCinematica.Nessuno) Then

        'Inserisce il dato del momento di interazione allo strato
        par = New RelEParagrafo(rel)
        par.Inserisci("Le sollecitazioni sopra elencate comprendono già le azioni dovute all'interazione cinematica, che da, ")
        par.Inserisci("all'interfaccia tra gli strati, i massimi valori di momento flettente di seguito indicati.")
        tab = New RelETabella(rel)
        rig = New RelTabRiga(tab)
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.SfoColore = Drawing.Color.LightGray
        cel.Inserisci("Valori massimi di momento flettente", _
                      New RelStileTes(False, True))
        ' The title spans the three columns Interfaccia, z and M.
        cel.IntervalloColonne = 3

        rig = New RelTabRiga(tab)
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.SfoColore = Drawing.Color.LightGray
        cel.Inserisci("Interfaccia")
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.SfoColore = Drawing.Color.LightGray
        cel.Inserisci("z")
        cel.Inserisci(UMisConvenzioni.Tipologia.Lunghezza, umcon, old_soll)
        cel = New RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.SfoColore = Drawing.Color.LightGray
        cel.Inserisci("M")
        cel.Inserisci(UMisConvenzioni.Tipologia.Momento, umcon, old_soll)

        ' One row per interface between consecutive layers of the mesh point's stratigraphy. With
        ' 4 layers, iz runs 0 to 2 and the rows are "strati 1 - 2", "2 - 3" and "3 - 4". With a
        ' single layer the loop does not run.
        izprz = db.pm2_ist(ims.PuntoMaglia)
        For iz As Integer = 0 To db.st2_strnro(izprz) - 2
          rig = New RelTabRiga(tab)
          cel = New RelTabCella(rig)
          cel.Inserisci(String.Format("strati {0} - {1}", iz + 1, iz + 2))
          cel = New RelTabCella(rig)
          ' The depth column comes from st3_strato_z1_ for layer iz. The moment comes from
          ' tp3_ici_MmaxInt_ for the case, the mesh point's typology and interface iz.
          cel.Inserisci(db.st3_strato_z1_(izprz, iz), UMisConvenzioni.Tipologia.Lunghezza, umcon, old_soll)
          cel = New RelTabCella(rig)
          cel.Inserisci(ri.tp3_ici_MmaxInt_(ims.Caso, ri.pm2_itp(ims.PuntoMaglia), iz), UMisConvenzioni.Tipologia.Momento, umcon, old_soll)
        Next
      End If

    End If

  End Sub

#End Region

#Region "VERIFICHE GEOTECNICHE DEI PALI"

  ''' <summary>
  ''' Calcolo dei dati riguardanti le verifiche geotecniche dei pali
  ''' </summary>
  ''' <param name="db">Database palificate</param>
  ''' <param name="ri">Risultati palificate</param>
  ''' <param name="umcon">Conversione unita di misura.</param>
  ''' <param name="rel">Relazione.</param>
  ''' <param name="livtit">Livello del titolo (devo passare a quello successivo.</param>
  ''' <remarks></remarks>
  Private Sub rel_calc_veri_geo(ByVal db As DBPalificate, _
                                ByVal ri As DBRisultati, _
                                ByVal umcon As UMisConvenzioni, _
                                ByVal rel As RelRelazione, _
                                ByVal livtit As Integer)
    Dim par As RelEParagrafo = Nothing
    Dim tit As RelETitolo
    Dim itp As Integer
    Dim ipm As Integer
    Dim lver As TipoVerificaPalo()
    Dim iver As Integer

    ' Without any typology there is nothing to check, so a red error paragraph is written and the
    ' routine returns.
    If (ri.tp2_nro = 0) Then
      par = New RelEParagrafo(rel)
      par.Inserisci("ERRORE: CALCOLO NON ESEGUITO", _
                    New RelStileTes(System.Drawing.Color.Red))
      Exit Sub
    End If

    ' The introduction appears only if rel_par_b20_ or rel_par_b21_ is set. Its ending mentions
    ' per-typology grouping only when there is more than one typology.
    If (rel_par_b20_() OrElse rel_par_b21_()) Then

      'Inserisce un paragrafo introduttivo
      par = New RelEParagrafo(rel)
      par.Inserisci("Si riporta di seguito il dettaglio delle verifiche eseguite, per ciascun palo")
      If (ri.tp2_nro > 1) Then
        par.Inserisci(", separatamente per ciascuna tipologia di palo utilizzata.")
      Else
        par.Inserisci(".")
      End If

    End If

    ' Typology titles are created only when there are several typologies. In that case check
    ' titles are placed one level deeper (livtit + 1) so that they sit under their typology, while
    ' a single typology puts its check titles at livtit.
    For itp = 0 To ri.tp2_nro - 1

      'Se ho piu' di un palo faccio un paragrafo per ciascuna tipologia,
      'altrimenti non (evito di inserire il paragrafo)
      If (ri.tp2_nro > 1) Then
        tit = New RelETitolo("Tipologia: " + ri.tp3_sigla_tipologia_(itp), livtit, rel)
      End If

      ' A typology without a mesh point, or whose check list is empty, gets a red error paragraph.
      ' Unlike the stress routine, the loop then continues with the next typology.
      ipm = ri.tp2_ipm(itp)
      If (ipm < 0) Then
        par = New RelEParagrafo(rel)
        par.Inserisci("ERRORE: CALCOLO NON ESEGUITO", _
                      New RelStileTes(Drawing.Color.Red))
      Else
        ' The checks to report are read from the list that db.tp3_lista_ver_geo_pl_ builds from
        ' pm2_tpa and pm2_ipa of the typology's mesh point.
        lver = db.tp3_lista_ver_geo_pl_(db.pm2_tpa(ipm), db.pm2_ipa(ipm))
        If (lver.Length <= 0) Then
          par = New RelEParagrafo(rel)
          par.Inserisci("ERRORE: CALCOLO NON ESEGUITO", _
                        New RelStileTes(Drawing.Color.Red))
        Else
          For iver = 0 To lver.Length - 1
            If (ri.tp2_nro > 1) Then
              'Se stiamo generando piu' capitoli (un capitolo per ciascuna verifica statica)
              'allora il livello del titolo della verifica e' stato gia' incrementato
              tit = New RelETitolo("Verifica: " + db.no3_testo_esteso_tipo_(lver(iver)), _
                                   livtit + 1, rel)
            Else
              tit = New RelETitolo("Verifica: " + db.no3_testo_esteso_tipo_(lver(iver)), _
                                   livtit, rel)
            End If
            ' The check's title is created before the dispatch, so the content written by the
            ' specific routine follows its own title.
            rel_calc_veri_geo_tverp(db, ri, umcon, rel, itp, lver(iver))
          Next
        End If
      End If
    Next

  End Sub

  ''' <summary>
  ''' Routes one check of typology itip to the routine that writes it: capacity, vertical settlement
  ''' or transverse resistance.
  ''' </summary>
  Private Sub rel_calc_veri_geo_tverp(ByVal db As DBPalificate, _
                                      ByVal ri As DBRisultati, _
                                      ByVal umcon As UMisConvenzioni, _
                                      ByVal rel As RelRelazione, _
                                      ByVal itip As Integer, _
                                      ByVal tv As TipoVerificaPalo)
    ' Any other TipoVerificaPalo value matches no case and writes nothing.
    Select Case tv

      Case TipoVerificaPalo.GeoCapacitaPortante
        rel_calc_veri_geo_cpo(db, ri, umcon, rel, itip)

      Case TipoVerificaPalo.GeoCedimentoVerticale
        rel_calc_veri_geo_ced(db, ri, umcon, rel, itip)

      Case TipoVerificaPalo.GeoResistenzaTrasversale
        rel_calc_veri_geo_rtr(db, ri, umcon, rel, itip)

    End Select

  End Sub

#End Region

End Module
