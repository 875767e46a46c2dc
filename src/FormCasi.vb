' A Windows Forms window for editing the load cases and stress sextets held in the global g_db
' store. One grid lists the cases. For the selected case, two more grids list the six components
' (Nz, Mx, My, Tx, Ty, Mz) of each sextet, one grid at mesh points and one at application points.
' The constructor builds the column layouts through CtrImposta and then fills the grids through
' CtrAggiorna and CtrAggiornaSoll. Grid edit events write cells back into g_db, toolbar buttons
' call g_db's db3_ routines and re-read everything, and each change that touches data calls
' m_prc.OFAggiorna(Me). The shared flag m_DisattivaEvento is raised around every programmatic
' refill so that handlers ignore the events it causes. The lock checkbox c_blctab and the stress
' source cc2_orso together decide which grids are editable.
Imports OmniaIS

Public Class FormCasi

	''' <summary>
	''' Starts True so that events raised while InitializeComponent and CtrImposta fill the grids
	''' are ignored. Every later bulk refresh sets it True before touching controls and False
	''' afterwards, and each event handler exits early while it is set.
	''' </summary>
	Private m_DisattivaEvento As Boolean = True
	''' <summary>
	''' Last window state seen by OnResize. The field initializer reads WindowState before the
	''' constructor body runs, so it holds the designer value and not the maximized state applied
	''' below.
	''' </summary>
	Private m_wsold As System.Windows.Forms.FormWindowState = Me.WindowState

#Region "Maschera"

	' costruttore
	Public Sub New()

		InitializeComponent()

		' A global option flag from the first parameter set decides whether the window opens
		' maximized; this is applied before the grids are built.
		If g_dp.ParGlo(0).ParBoolean(3) Then
			Me.WindowState = Windows.Forms.FormWindowState.Maximized
		End If
		BarreInRighe(ToolStripContainer1.TopToolStripPanel)
		' imposta interfaccia
		CtrImposta()
		' Cleared only after CtrImposta has created and filled every grid, so from this point user
		' edits and selections reach their handlers.
		m_DisattivaEvento = False

		' scala le dimensioni delle finestre per la calibrazione del DPI
		If g_dp.ParGlo(0).ParBoolean(4) Then
			' The scaling is done relative to 96 DPI, the Windows baseline, and only when the
			' matching global option is on.
			WGui.ScalaFontDpi(Me, 96)
		End If
	End Sub

	' Form principale del programma
	Friend Property FormPrincipale() As Principale
		Get
			' The edit and button handlers call m_prc.OFAggiorna(Me) without checking it, so the
			' owner must assign this property before the user can change data.
			Return m_prc
		End Get
		Set(ByVal value As Principale)
			m_prc = value
		End Set
	End Property
	Dim m_prc As Principale

	' Aggiorna lo stato della videata
	Friend Sub OFAggiorna()
		' Called from outside to re-read g_db after other windows have changed it. The flag stays
		' raised during the refill so that values being written into the grids are not treated as
		' user edits and written back.
		m_DisattivaEvento = True
		' sollecitazioni imposte
		CtrAggiorna()
		' Reloads the stress grids for whatever case row is currently selected; a negative
		' selection empties and disables them.
		Me.CtrAggiornaSoll(c_cas.GriSelRig)
		m_DisattivaEvento = False
	End Sub

	' imposta tabelle
	Private Sub CtrImposta()
		' Imposta la tabella dei casi di carico
		c_cas.GriImposta(0, 5, False)

		c_cas.GriTitoloColonne(0).Titolo = "Nome"
		c_cas.GriTitoloColonne(0).Descrizione = "Nome del caso di carico"
		c_cas.GriTitoloColonne(0).Larghezza = 80
		c_cas.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.TestoLibero

		c_cas.GriTitoloColonne(1).Titolo = "Tipo"
		c_cas.GriTitoloColonne(1).Descrizione = "Tipologia di caso di carico"
		c_cas.GriTitoloColonne(1).Larghezza = 100
		c_cas.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.ListaOpzioni
		' The option order must match the TipoCaso values from Nessuno onward. The grid stores the
		' chosen position, which CtrAggiorna fills from cc2_tipo and c_cas_ISGriTextChanged casts
		' straight back to TipoCaso. Reordering this list would save a different type than the one
		' shown.
		c_cas.GriTitoloColonne(1).TipoDatoElenco = {g_db.cc3_testo_esteso_tipo_(Module1.TipoCaso.Nessuno), _
													g_db.cc3_testo_esteso_tipo_(Module1.TipoCaso.SLU), _
													g_db.cc3_testo_esteso_tipo_(Module1.TipoCaso.SLU_GEO), _
													g_db.cc3_testo_esteso_tipo_(Module1.TipoCaso.SLU_EQU), _
													g_db.cc3_testo_esteso_tipo_(Module1.TipoCaso.SLU_INC), _
													g_db.cc3_testo_esteso_tipo_(Module1.TipoCaso.SLD), _
													g_db.cc3_testo_esteso_tipo_(Module1.TipoCaso.Rara), _
													g_db.cc3_testo_esteso_tipo_(Module1.TipoCaso.Frequente), _
													g_db.cc3_testo_esteso_tipo_(Module1.TipoCaso.Quasi_Permamente)}

		c_cas.GriTitoloColonne(2).Titolo = "Descrizione"
		c_cas.GriTitoloColonne(2).Descrizione = "Descrizione del caso di carico"
		c_cas.GriTitoloColonne(2).Larghezza = 200
		c_cas.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.TestoLibero

		c_cas.GriTitoloColonne(3).Titolo = "Sisma"
		c_cas.GriTitoloColonne(3).Descrizione = "Il caso di carico è SISMICO?"
		c_cas.GriTitoloColonne(3).Larghezza = 80
		c_cas.GriTitoloColonne(3).TipoDato = CtrGriStringhe.TabTipoDato.Booleano

		c_cas.GriTitoloColonne(4).Titolo = "N° ses."
		c_cas.GriTitoloColonne(4).Descrizione = "Numero di sestetti del caso di carico"
		c_cas.GriTitoloColonne(4).Larghezza = 40
		c_cas.GriTitoloColonne(4).TipoDato = CtrGriStringhe.TabTipoDato.TestoLibero
		' The sextet count is display-only; it changes only through the add and delete sextet
		' buttons, which call CtrAggiorna to rewrite this column.
		c_cas.GriTitoloColonne(4).SolaLettura = True

		' Imposta la tabella delle sollecitazioni applicate ai punti maglia
		c_ses_pm.GriImposta(0, 8, False)

		' Columns 0 (point) and 1 (sextet) are read-only text. The edit handlers parse them back
		' to find which point and sextet a row belongs to, so their text must remain a plain
		' 1-based integer.
		c_ses_pm.GriTitoloColonne(0).Titolo = "Punto"
		c_ses_pm.GriTitoloColonne(0).Descrizione = "Indice del punto maglia"
		c_ses_pm.GriTitoloColonne(0).Larghezza = 40
		c_ses_pm.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.TestoLibero
		c_ses_pm.GriTitoloColonne(0).SolaLettura = True

		c_ses_pm.GriTitoloColonne(1).Titolo = "Sestetto"
		c_ses_pm.GriTitoloColonne(1).Descrizione = "Indice del sestetto"
		c_ses_pm.GriTitoloColonne(1).Larghezza = 50
		c_ses_pm.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.TestoLibero
		c_ses_pm.GriTitoloColonne(1).SolaLettura = True

		c_ses_pm.GriTitoloColonne(2).Titolo = "Nz"
		c_ses_pm.GriTitoloColonne(2).Descrizione = "Forza diretta lungo l'asse Z"
		c_ses_pm.GriTitoloColonne(2).Larghezza = 50
		c_ses_pm.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.Numero
		' Numeric columns carry a physical quantity and a unit index taken from the global unit
		' settings, so the grid shows and reads values in the user's chosen units.
		c_ses_pm.GriTitoloColonne(2).TipoDatoGrandezza = UMisGrandezza.Forza
		c_ses_pm.GriTitoloColonne(2).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Forza)
		c_ses_pm.GriTitoloColonne(2).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Intelligente

		c_ses_pm.GriTitoloColonne(3).Titolo = "Mx"
		c_ses_pm.GriTitoloColonne(3).Descrizione = "Momento attorno all'asse X"
		c_ses_pm.GriTitoloColonne(3).Larghezza = 70
		c_ses_pm.GriTitoloColonne(3).TipoDato = CtrGriStringhe.TabTipoDato.Numero
		c_ses_pm.GriTitoloColonne(3).TipoDatoGrandezza = UMisGrandezza.Coppia
		c_ses_pm.GriTitoloColonne(3).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Coppia)
		c_ses_pm.GriTitoloColonne(3).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Intelligente

		c_ses_pm.GriTitoloColonne(4).Titolo = "My"
		c_ses_pm.GriTitoloColonne(4).Descrizione = "Momento attorno all'asse Y"
		c_ses_pm.GriTitoloColonne(4).Larghezza = 70
		c_ses_pm.GriTitoloColonne(4).TipoDato = CtrGriStringhe.TabTipoDato.Numero
		c_ses_pm.GriTitoloColonne(4).TipoDatoGrandezza = UMisGrandezza.Coppia
		c_ses_pm.GriTitoloColonne(4).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Coppia)
		c_ses_pm.GriTitoloColonne(4).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Intelligente

		' The column titled Tx is filled from and written to the _Nx accessors, and Ty uses _Ny.
		' The paste handlers read pasted columns 2 to 7 in this same order.
		c_ses_pm.GriTitoloColonne(5).Titolo = "Tx"
		c_ses_pm.GriTitoloColonne(5).Descrizione = "Forza diretta lungo l'asse X"
		c_ses_pm.GriTitoloColonne(5).Larghezza = 50
		c_ses_pm.GriTitoloColonne(5).TipoDato = CtrGriStringhe.TabTipoDato.Numero
		c_ses_pm.GriTitoloColonne(5).TipoDatoGrandezza = UMisGrandezza.Forza
		c_ses_pm.GriTitoloColonne(5).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Forza)
		c_ses_pm.GriTitoloColonne(5).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Intelligente

		c_ses_pm.GriTitoloColonne(6).Titolo = "Ty"
		c_ses_pm.GriTitoloColonne(6).Descrizione = "Forza diretta lungo l'asse Y"
		c_ses_pm.GriTitoloColonne(6).Larghezza = 50
		c_ses_pm.GriTitoloColonne(6).TipoDato = CtrGriStringhe.TabTipoDato.Numero
		c_ses_pm.GriTitoloColonne(6).TipoDatoGrandezza = UMisGrandezza.Forza
		c_ses_pm.GriTitoloColonne(6).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Forza)
		c_ses_pm.GriTitoloColonne(6).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Intelligente

		c_ses_pm.GriTitoloColonne(7).Titolo = "Mz"
		c_ses_pm.GriTitoloColonne(7).Descrizione = "Momento attorno all'asse Z"
		c_ses_pm.GriTitoloColonne(7).Larghezza = 70
		c_ses_pm.GriTitoloColonne(7).TipoDato = CtrGriStringhe.TabTipoDato.Numero
		c_ses_pm.GriTitoloColonne(7).TipoDatoGrandezza = UMisGrandezza.Coppia
		c_ses_pm.GriTitoloColonne(7).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Coppia)
		c_ses_pm.GriTitoloColonne(7).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Intelligente

		' Imposta la tabella delle sollecitazioni applicate ai punti di applicazione dei carichi
		c_ses_eo.GriImposta(0, 8, False)

		' Same eight-column layout as the mesh-point grid, so the shared handlers can parse
		' columns 0 and 1 identically.
		c_ses_eo.GriTitoloColonne(0).Titolo = "Punto"
		c_ses_eo.GriTitoloColonne(0).Descrizione = "Indice del punto di applicazione delle sollecitazioni"
		c_ses_eo.GriTitoloColonne(0).Larghezza = 40
		c_ses_eo.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.TestoLibero
		c_ses_eo.GriTitoloColonne(0).SolaLettura = True

		c_ses_eo.GriTitoloColonne(1).Titolo = "Sestetto"
		c_ses_eo.GriTitoloColonne(1).Descrizione = "Indice del sestetto"
		c_ses_eo.GriTitoloColonne(1).Larghezza = 50
		c_ses_eo.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.TestoLibero
		c_ses_eo.GriTitoloColonne(1).SolaLettura = True

		c_ses_eo.GriTitoloColonne(2).Titolo = "Nz"
		c_ses_eo.GriTitoloColonne(2).Descrizione = "Forza diretta lungo l'asse Z"
		c_ses_eo.GriTitoloColonne(2).Larghezza = 50
		c_ses_eo.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.Numero
		c_ses_eo.GriTitoloColonne(2).TipoDatoGrandezza = UMisGrandezza.Forza
		c_ses_eo.GriTitoloColonne(2).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Forza)
		c_ses_eo.GriTitoloColonne(2).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Intelligente

		c_ses_eo.GriTitoloColonne(3).Titolo = "Mx"
		c_ses_eo.GriTitoloColonne(3).Descrizione = "Momento attorno all'asse X"
		c_ses_eo.GriTitoloColonne(3).Larghezza = 70
		c_ses_eo.GriTitoloColonne(3).TipoDato = CtrGriStringhe.TabTipoDato.Numero
		c_ses_eo.GriTitoloColonne(3).TipoDatoGrandezza = UMisGrandezza.Coppia
		c_ses_eo.GriTitoloColonne(3).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Coppia)
		c_ses_eo.GriTitoloColonne(3).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Intelligente

		c_ses_eo.GriTitoloColonne(4).Titolo = "My"
		c_ses_eo.GriTitoloColonne(4).Descrizione = "Momento attorno all'asse Y"
		c_ses_eo.GriTitoloColonne(4).Larghezza = 70
		c_ses_eo.GriTitoloColonne(4).TipoDato = CtrGriStringhe.TabTipoDato.Numero
		c_ses_eo.GriTitoloColonne(4).TipoDatoGrandezza = UMisGrandezza.Coppia
		c_ses_eo.GriTitoloColonne(4).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Coppia)
		c_ses_eo.GriTitoloColonne(4).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Intelligente

		c_ses_eo.GriTitoloColonne(5).Titolo = "Tx"
		c_ses_eo.GriTitoloColonne(5).Descrizione = "Forza diretta lungo l'asse X"
		c_ses_eo.GriTitoloColonne(5).Larghezza = 50
		c_ses_eo.GriTitoloColonne(5).TipoDato = CtrGriStringhe.TabTipoDato.Numero
		c_ses_eo.GriTitoloColonne(5).TipoDatoGrandezza = UMisGrandezza.Forza
		c_ses_eo.GriTitoloColonne(5).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Forza)
		c_ses_eo.GriTitoloColonne(5).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Intelligente

		c_ses_eo.GriTitoloColonne(6).Titolo = "Ty"
		c_ses_eo.GriTitoloColonne(6).Descrizione = "Forza diretta lungo l'asse Y"
		c_ses_eo.GriTitoloColonne(6).Larghezza = 50
		c_ses_eo.GriTitoloColonne(6).TipoDato = CtrGriStringhe.TabTipoDato.Numero
		c_ses_eo.GriTitoloColonne(6).TipoDatoGrandezza = UMisGrandezza.Forza
		c_ses_eo.GriTitoloColonne(6).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Forza)
		c_ses_eo.GriTitoloColonne(6).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Intelligente

		c_ses_eo.GriTitoloColonne(7).Titolo = "Mz"
		c_ses_eo.GriTitoloColonne(7).Descrizione = "Momento attorno all'asse Z"
		c_ses_eo.GriTitoloColonne(7).Larghezza = 70
		c_ses_eo.GriTitoloColonne(7).TipoDato = CtrGriStringhe.TabTipoDato.Numero
		c_ses_eo.GriTitoloColonne(7).TipoDatoGrandezza = UMisGrandezza.Coppia
		c_ses_eo.GriTitoloColonne(7).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Coppia)
		c_ses_eo.GriTitoloColonne(7).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Intelligente

		' imposta i controlli per la gestione dei casi
		c_cas_ainses.Value = 1
		' The range is 1 to 128 sextets per add or insert. Value was set to 1 first, which already
		' lies inside the new range.
		c_cas_ainses.Minimum = 1
		c_cas_ainses.Maximum = 128
		' The default coefficient of 1 is used by both duplicate and multiply; a value of 0 or
		' less is rejected at click time.
		c_cas_dupcoe.NumValore = 1

		' reperisce i dati
		CtrAggiorna()
		' When the table is empty, the selected row is negative, and CtrAggiornaSoll shows empty,
		' disabled stress grids.
		CtrAggiornaSoll(c_cas.GriSelRig)
	End Sub

	' reperisce i dati
	Private Sub CtrAggiorna()
		' aggiorna la modalità di visualizzazione
		Select Case g_db.cc2_orso
			' The radio button and the tab icons mirror cc2_orso: image 0 marks the tab whose grid
			' is editable and -1 clears the other. Setting Checked here raises CheckedChanged,
			' which only does nothing because every caller has raised m_DisattivaEvento first.
			Case Module1.OrigineSollecitazioni.PuntiMaglia
				c_orso_pm.Checked = True
				c_tab_ses_p0.ImageIndex = 0
				c_tab_ses_p1.ImageIndex = -1
			Case Module1.OrigineSollecitazioni.EntitaOscura
				c_orso_eo.Checked = True
				c_tab_ses_p0.ImageIndex = -1
				c_tab_ses_p1.ImageIndex = 0
		End Select

		' imposta il numero di righe della tabella
		c_cas.GriNumRig = g_db.cc2_nro

		' imposta i dati delle righe
		Dim iriga As Integer
		' One row per case, with 1-based row titles. The description also names the case type
		' through the same text lookup used for the option list.
		For iriga = 0 To g_db.cc2_nro - 1
			' imposta l'intestazione delle righe
			c_cas.GriTitoloRighe(iriga).Titolo = String.Format("{0}", iriga + 1)
			c_cas.GriTitoloRighe(iriga).Descrizione = String.Format("Caso di carico {0}, {1}", iriga + 1, g_db.cc3_testo_esteso_tipo_(g_db.cc2_tipo(iriga)))

			' imposta i dati delle colonne
			c_cas.GriValoreStringa(iriga, 0) = g_db.cc2_nome(iriga)
			' Stores the type as a position in the option list built in CtrImposta, which relies
			' on the list order matching TipoCaso.
			c_cas.GriValoreIndice(iriga, 1) = g_db.cc2_tipo(iriga)
			c_cas.GriValoreStringa(iriga, 2) = g_db.cc2_desc(iriga)
			c_cas.GriValoreBooleano(iriga, 3) = g_db.cc2_sism(iriga)
			' The sextet count is written as text because the column is declared as free text.
			c_cas.GriValoreStringa(iriga, 4) = String.Format("{0}", g_db.cc2_nses(iriga))
		Next

		' stato abilitazione modifica
		c_cas.GriSolaLettura = c_blctab.Checked

		' The same set of controls is switched in c_blctab_CheckedChanged; both lists must be kept
		' identical.
		c_cas_agg.Enabled = Not c_blctab.Checked
		c_cas_ins.Enabled = Not c_blctab.Checked
		c_cas_aggses.Enabled = Not c_blctab.Checked
		c_cas_elises.Enabled = Not c_blctab.Checked
		c_cas_ainsestxt.Enabled = Not c_blctab.Checked
		c_cas_ainses.Enabled = Not c_blctab.Checked
		c_cas_ises.Enabled = Not c_blctab.Checked
		c_cas_eli.Enabled = Not c_blctab.Checked
		c_cas_svu.Enabled = Not c_blctab.Checked
		c_cas_pre.Enabled = Not c_blctab.Checked
		c_cas_dup.Enabled = Not c_blctab.Checked
		c_cas_mol.Enabled = Not c_blctab.Checked
		c_cas_dupcoetxt.Enabled = Not c_blctab.Checked
		c_cas_dupcoe.Enabled = Not c_blctab.Checked
	End Sub

	' aggiorna tabelle sollecitazioni
	Private Sub CtrAggiornaSoll(ByVal ind As Integer)
		' riseleziona il caso selezionato
		If (ind < 0) Then
			' With no case selected, the spinner is pinned at 0 and disabled, and both stress
			' grids are emptied and disabled. Minimum is lowered first so that 0 is inside the
			' range when it is assigned to Value.
			c_cas_ises.Minimum = 0
			c_cas_ises.Value = 0
			c_cas_ises.Maximum = 0
			c_cas_ises.Enabled = False
			c_ses_pm.GriNumRig = 0
			c_ses_pm.Enabled = False
			c_ses_eo.GriNumRig = 0
			c_ses_eo.Enabled = False
			Exit Sub
		Else
			' Keeps the sextet number the user last chose, clamped to the new case's count. For
			' example, with the spinner at 5 and a case of 3 sextets, isxd goes from 4 to 2,
			' Maximum becomes 3 and Value becomes 3. Maximum is set before Value so that the
			' clamped value fits.
			Dim isxd = CInt(c_cas_ises.Value) - 1
			isxd = Math.Min(isxd, g_db.cc2_nses(ind) - 1)
			c_cas_ises.Maximum = g_db.cc2_nses(ind)
			c_cas_ises.Value = isxd + 1
			c_cas_ises.Minimum = 1
			c_cas_ises.Enabled = Not c_blctab.Checked
			c_ses_pm.Enabled = True
			c_ses_eo.Enabled = True
		End If

		' numero di sollecitazioni applicate ai punti maglia
		c_ses_pm.GriNumRig = g_db.cc2_nses(ind) * g_db.pm2_nro

		' sollecitazioni applicate ai punti maglia
		Dim irig As Integer
		irig = 0
		Dim ipm As Integer
		' Rows are point-major, so row = point * nses + sextet. With 3 sextets at 4 mesh points
		' the grid has 12 rows; the second sextet of the third point (1-based) is row index 7,
		' titled "8". The paste handler walks rows in this same order.
		For ipm = 0 To g_db.pm2_nro - 1
			Dim ises As Integer
			For ises = 0 To g_db.cc2_nses(ind) - 1
				c_ses_pm.GriTitoloRighe(irig).Titolo = String.Format("{0}", irig + 1)
				c_ses_pm.GriTitoloRighe(irig).Descrizione = String.Format("Punto maglia {0}, Sestetto {1}", ipm + 1, ises + 1)

				c_ses_pm.GriValoreStringa(irig, 0) = String.Format("{0}", ipm + 1)
				c_ses_pm.GriValoreStringa(irig, 1) = String.Format("{0}", ises + 1)
				' The stored stresses are indexed by (case, sextet, point). This grid is editable
				' only when it is unlocked and cc2_orso selects mesh points, as decided just
				' below.
				c_ses_pm.GriValoreNumero(irig, 2) = g_db.cc3_soll_pm_Nz_(ind, ises, ipm)
				c_ses_pm.GriValoreNumero(irig, 3) = g_db.cc3_soll_pm_Mx_(ind, ises, ipm)
				c_ses_pm.GriValoreNumero(irig, 4) = g_db.cc3_soll_pm_My_(ind, ises, ipm)
				c_ses_pm.GriValoreNumero(irig, 5) = g_db.cc3_soll_pm_Nx_(ind, ises, ipm)
				c_ses_pm.GriValoreNumero(irig, 6) = g_db.cc3_soll_pm_Ny_(ind, ises, ipm)
				c_ses_pm.GriValoreNumero(irig, 7) = g_db.cc3_soll_pm_Mz_(ind, ises, ipm)
				irig += 1
			Next
		Next

		' stato abilitazione modifica
		If c_blctab.Checked Then
			' modifica bloccata 
			c_ses_pm.GriSolaLettura = True
		Else
			' modifica non bloccata 
			c_ses_pm.GriSolaLettura = (g_db.cc2_orso <> OrigineSollecitazioni.PuntiMaglia)
		End If

		' numero di sollecitazioni applicate alla forma libera
		c_ses_eo.GriNumRig = g_db.cc2_nses(ind) * g_db.eo2_npas

		' sollecitazioni applicate alla forma libera
		irig = 0
		' Same point-major layout for the application points, whose count is eo2_npas. This grid
		' is editable only when it is unlocked and cc2_orso selects this source.
		Dim ieop As Integer
		For ieop = 0 To g_db.eo2_npas - 1
			Dim ises As Integer
			For ises = 0 To g_db.cc2_nses(ind) - 1
				c_ses_eo.GriTitoloRighe(irig).Titolo = String.Format("{0}", irig + 1)
				c_ses_eo.GriTitoloRighe(irig).Descrizione = String.Format("Punto applicazione {0}, Sestetto {1}", ieop + 1, ises + 1)

				c_ses_eo.GriValoreStringa(irig, 0) = String.Format("{0}", ieop + 1)
				c_ses_eo.GriValoreStringa(irig, 1) = String.Format("{0}", ises + 1)
				c_ses_eo.GriValoreNumero(irig, 2) = g_db.cc3_soll_eo_Nz_(ind, ises, ieop)
				c_ses_eo.GriValoreNumero(irig, 3) = g_db.cc3_soll_eo_Mx_(ind, ises, ieop)
				c_ses_eo.GriValoreNumero(irig, 4) = g_db.cc3_soll_eo_My_(ind, ises, ieop)
				c_ses_eo.GriValoreNumero(irig, 5) = g_db.cc3_soll_eo_Nx_(ind, ises, ieop)
				c_ses_eo.GriValoreNumero(irig, 6) = g_db.cc3_soll_eo_Ny_(ind, ises, ieop)
				c_ses_eo.GriValoreNumero(irig, 7) = g_db.cc3_soll_eo_Mz_(ind, ises, ieop)
				irig += 1
			Next
		Next

		' stato abilitazione modifica
		If c_blctab.Checked Then
			' modifica bloccata 
			c_ses_eo.GriSolaLettura = True
		Else
			' modifica non bloccata 
			c_ses_eo.GriSolaLettura = (g_db.cc2_orso <> OrigineSollecitazioni.EntitaOscura)
		End If
	End Sub

#End Region

#Region "Gestione Form"

	Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
		MyBase.OnResize(e)

		' memorizza lo stato della finestra
		If Me.WindowState <> m_wsold Then
			' Only records the new state. The base handler runs first, so layout changes happen
			' before the state is stored.
			m_wsold = Me.WindowState
		End If
	End Sub

	Protected Overrides Sub OnResizeEnd(ByVal e As System.EventArgs)
		MyBase.OnResizeEnd(e)
	End Sub

	Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
		MyBase.OnKeyDown(e)
		If m_DisattivaEvento Then Exit Sub

		If e.KeyCode = Windows.Forms.Keys.Escape Then
		End If
	End Sub

	Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
		MyBase.OnClosing(e)

		' tolgo l'attivazione al controllo
		c_cas_agg.Focus()
	End Sub

#End Region

#Region "Caso di carico"

	' selezione casi
	Private Sub c_cas_ISGriSelectedIndexChanged(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriSelectedIndexChangedEventArgs) Handles c_cas.ISGriSelectedIndexChanged
		' Selecting another case reloads both stress grids. The flag is raised during the refill
		' so that the values written into the grids are not sent back to g_db.
		If m_DisattivaEvento Then Exit Sub
		m_DisattivaEvento = True
		CtrAggiornaSoll(c_cas.GriSelRig)
		m_DisattivaEvento = False
	End Sub

	Private Sub c_cas_ISGriTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_cas.ISGriTextChanging
		If m_DisattivaEvento Then Exit Sub
		' Any edit to the case grid is accepted outside a refresh. Locking is enforced through the
		' grid's read-only state, not here.
		e.ConsentiModifica = True
	End Sub

	' modifica di un dato del caso di carico
	Private Sub c_cas_ISGriTextChanged(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriIndexEventArgs) Handles c_cas.ISGriTextChanged
		If m_DisattivaEvento Then Exit Sub

		' Only columns 0 to 3 are written back, each into the g_db array for row e.IRig. Column 4
		' is read-only and falls into Case Else.
		Select Case e.ICol
			Case 0
				g_db.cc2_nome(e.IRig) = c_cas.GriValoreStringa(e.IRig, 0)
			Case 1
				' The cast is valid only while the option list order in CtrImposta matches
				' TipoCaso.
				g_db.cc2_tipo(e.IRig) = CType(c_cas.GriValoreIndice(e.IRig, 1), Module1.TipoCaso)
			Case 2
				g_db.cc2_desc(e.IRig) = c_cas.GriValoreStringa(e.IRig, 2)
			Case 3
				g_db.cc2_sism(e.IRig) = c_cas.GriValoreBooleano(e.IRig, 3)
			Case Else
				Exit Sub
		End Select
	End Sub

#End Region

#Region "Sollecitazioni applicate ai punti maglia"

	' gestione tabella punti maglia
	Private Sub c_ses_pm_ISGriTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_ses_pm.ISGriTextChanging
		' An edit is refused by default and allowed only when a case is selected, the row's point
		' and sextet text parse as integers, and the check below passes.
		If m_DisattivaEvento Then Exit Sub

		' per default annulla la modifica
		e.ConsentiModifica = False

		' reperisce il caso corrente
		Dim icas As Integer = c_cas.GriSelRig
		If icas < 0 Then Exit Sub

		' reperisce il punto e il sestetto della riga
		Dim isxd As Integer
		' Despite their names, isxd receives the 0-based point number from column 0 and ipm the
		' 0-based sextet number from column 1. They are then passed in the order (case, sextet,
		' point).
		If Not Integer.TryParse(c_ses_pm.GriValoreStringa(e.IRig, 0), isxd) Then Exit Sub
		isxd -= 1
		Dim ipm As Integer
		If Not Integer.TryParse(c_ses_pm.GriValoreStringa(e.IRig, 1), ipm) Then Exit Sub
		ipm -= 1

		' verifica il sestetto
		If g_db.cc2_pspm(icas, ipm, isxd) >= 0 Then
			e.ConsentiModifica = True
		End If

	End Sub

	Private Sub c_ses_pm_ISGriTextChanged(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriIndexEventArgs) Handles c_ses_pm.ISGriTextChanged
		If m_DisattivaEvento Then Exit Sub

		' reperisce il caso corrente
		Dim icas As Integer = c_cas.GriSelRig
		If icas < 0 Then Exit Sub

		' reperisce il punto e il sestetto della riga
		Dim isxd As Integer
		' The row is parsed as in the Changing handler: isxd holds the point and ipm the sextet,
		' both 0-based.
		If Not Integer.TryParse(c_ses_pm.GriValoreStringa(e.IRig, 0), isxd) Then Exit Sub
		isxd -= 1
		Dim ipm As Integer
		If Not Integer.TryParse(c_ses_pm.GriValoreStringa(e.IRig, 1), ipm) Then Exit Sub
		ipm -= 1

		' memorizza il dato letto dal foglio elettronico
		Select Case e.ICol
			Case 2
				' Each setter takes (case, sextet, point, value), and the value is read back from
				' the grid already converted to a number.
				g_db.cc3_soll_pm_Nz(icas, ipm, isxd, c_ses_pm.GriValoreNumero(e.IRig, 2))
			Case 3
				g_db.cc3_soll_pm_Mx(icas, ipm, isxd, c_ses_pm.GriValoreNumero(e.IRig, 3))
			Case 4
				g_db.cc3_soll_pm_My(icas, ipm, isxd, c_ses_pm.GriValoreNumero(e.IRig, 4))
			Case 5
				g_db.cc3_soll_pm_Nx(icas, ipm, isxd, c_ses_pm.GriValoreNumero(e.IRig, 5))
			Case 6
				g_db.cc3_soll_pm_Ny(icas, ipm, isxd, c_ses_pm.GriValoreNumero(e.IRig, 6))
			Case 7
				g_db.cc3_soll_pm_Mz(icas, ipm, isxd, c_ses_pm.GriValoreNumero(e.IRig, 7))
		End Select

		' Tells the main form that data changed so that other windows can refresh. This needs
		' FormPrincipale to have been set.
		m_prc.OFAggiorna(Me)
	End Sub

	' modifica di tutta la tabella in blocco
	Private Sub c_ses_pm_ISGriPaste(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriClipboardEventArgs) Handles c_ses_pm.ISGriPaste
		' Handles a paste over the whole grid. The pasted block must have exactly the grid's row
		' and column counts; otherwise nothing happens. isxd, ipm and ises are reused first as
		' those counts and then as loop counters.
		Dim isxd As Integer
		Dim ipm As Integer
		Dim ises As Integer

		' reperisce il caso corrente
		Dim icas As Integer = c_cas.GriSelRig
		If icas < 0 Then Exit Sub

		' reperisce il numero di righe e di colonne
		ises = e.NumRig
		ipm = e.NumCol
		' For example, 3 sextets at 4 mesh points need a pasted block of exactly 12 rows by 8
		' columns.
		If ises <> c_ses_pm.GriNumRig Then Exit Sub
		If ipm <> c_ses_pm.GriNumCol Then Exit Sub

		' reperisce i valori della matrice
		Dim csv(,) As String
		csv = e.Matrice

		' imposta i casi
		isxd = 0
		' isxd walks the pasted rows in the same point-major order that CtrAggiornaSoll used, so
		' pasted row r maps to point r \ nses and sextet r Mod nses. With 2 sextets, row 3 is
		' point 1, sextet 1 (0-based). Pasted columns 0 and 1 are never read.
		For ipm = 0 To g_db.pm2_nro - 1
			For ises = 0 To g_db.cc2_nses(icas) - 1
				' Double.Parse uses the current culture. If any of the six cells in a row fails to
				' parse, the Catch sets all six components of that row to 0, including those
				' already stored from that row.
				Try
					g_db.cc3_soll_pm_Nz(icas, ises, ipm, Double.Parse(csv(isxd, 2)))
					g_db.cc3_soll_pm_Mx(icas, ises, ipm, Double.Parse(csv(isxd, 3)))
					g_db.cc3_soll_pm_My(icas, ises, ipm, Double.Parse(csv(isxd, 4)))
					g_db.cc3_soll_pm_Nx(icas, ises, ipm, Double.Parse(csv(isxd, 5)))
					g_db.cc3_soll_pm_Ny(icas, ises, ipm, Double.Parse(csv(isxd, 6)))
					g_db.cc3_soll_pm_Mz(icas, ises, ipm, Double.Parse(csv(isxd, 7)))
				Catch ex As Exception
					g_db.cc3_soll_pm_Nz(icas, ises, ipm, 0)
					g_db.cc3_soll_pm_Mx(icas, ises, ipm, 0)
					g_db.cc3_soll_pm_My(icas, ises, ipm, 0)
					g_db.cc3_soll_pm_Nx(icas, ises, ipm, 0)
					g_db.cc3_soll_pm_Ny(icas, ises, ipm, 0)
					g_db.cc3_soll_pm_Mz(icas, ises, ipm, 0)
				End Try

				isxd += 1
			Next
		Next

		' rilegge i dati
		m_DisattivaEvento = True
		CtrAggiornaSoll(c_cas.GriSelRig)
		m_prc.OFAggiorna(Me)
		m_DisattivaEvento = False
	End Sub

	' gestione tabella forma libera
	Private Sub c_ses_eo_ISGriTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_ses_eo.ISGriTextChanging
		' Same rule as the mesh-point grid, but checked against cc2_pseo for application points.
		If m_DisattivaEvento Then Exit Sub

		' per default annulla la modifica
		e.ConsentiModifica = False

		' reperisce il caso corrente
		Dim icas As Integer = c_cas.GriSelRig
		If icas < 0 Then Exit Sub

		' reperisce il punto e il sestetto della riga
		Dim isxd As Integer
		' isxd receives the 0-based point from column 0 and ieop the 0-based sextet from column 1.
		' They are passed as (case, sextet, point).
		If Not Integer.TryParse(c_ses_eo.GriValoreStringa(e.IRig, 0), isxd) Then Exit Sub
		isxd -= 1
		Dim ieop As Integer
		If Not Integer.TryParse(c_ses_eo.GriValoreStringa(e.IRig, 1), ieop) Then Exit Sub
		ieop -= 1

		' verifica il sestetto
		If g_db.cc2_pseo(icas, ieop, isxd) >= 0 Then
			e.ConsentiModifica = True
		End If

	End Sub

	Private Sub c_ses_eo_ISGriTextChanged(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriIndexEventArgs) Handles c_ses_eo.ISGriTextChanged
		If m_DisattivaEvento Then Exit Sub

		' reperisce il caso corrente
		Dim icas As Integer = c_cas.GriSelRig
		If icas < 0 Then Exit Sub

		' reperisce il punto e il sestetto della riga
		Dim isxd As Integer
		' Parsed as in the Changing handler: isxd is the point and ieop the sextet.
		If Not Integer.TryParse(c_ses_eo.GriValoreStringa(e.IRig, 0), isxd) Then Exit Sub
		isxd -= 1
		Dim ieop As Integer
		If Not Integer.TryParse(c_ses_eo.GriValoreStringa(e.IRig, 1), ieop) Then Exit Sub
		ieop -= 1

		' memorizza il dato letto dal foglio elettronico
		Select Case e.ICol
			Case 2
				' Setters take (case, sextet, point, value); the main form is then told to
				' refresh.
				g_db.cc3_soll_eo_Nz(icas, ieop, isxd, c_ses_eo.GriValoreNumero(e.IRig, 2))
			Case 3
				g_db.cc3_soll_eo_Mx(icas, ieop, isxd, c_ses_eo.GriValoreNumero(e.IRig, 3))
			Case 4
				g_db.cc3_soll_eo_My(icas, ieop, isxd, c_ses_eo.GriValoreNumero(e.IRig, 4))
			Case 5
				g_db.cc3_soll_eo_Nx(icas, ieop, isxd, c_ses_eo.GriValoreNumero(e.IRig, 5))
			Case 6
				g_db.cc3_soll_eo_Ny(icas, ieop, isxd, c_ses_eo.GriValoreNumero(e.IRig, 6))
			Case 7
				g_db.cc3_soll_eo_Mz(icas, ieop, isxd, c_ses_eo.GriValoreNumero(e.IRig, 7))
		End Select

		m_prc.OFAggiorna(Me)
	End Sub

	' modifica di tutta la tabella in blocco
	Private Sub c_ses_eo_ISGriPaste(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriClipboardEventArgs) Handles c_ses_eo.ISGriPaste
		' Whole-grid paste for application points. It follows the same rules as the mesh-point
		' paste: exact size match, point-major rows, and zeroing of a row on any parse failure.
		Dim isxd As Integer
		Dim iop As Integer
		Dim ises As Integer

		' reperisce il caso corrente
		Dim icas As Integer = c_cas.GriSelRig
		If icas < 0 Then Exit Sub

		' reperisce il numero di righe e di colonne
		ises = e.NumRig
		iop = e.NumCol
		If ises <> c_ses_eo.GriNumRig Then Exit Sub
		If iop <> c_ses_eo.GriNumCol Then Exit Sub

		' reperisce i valori della matrice
		Dim csv(,) As String
		csv = e.Matrice

		' imposta i casi
		isxd = 0
		' Pasted row isxd maps to point isxd \ nses and sextet isxd Mod nses, with eo2_npas points
		' in place of mesh points.
		For iop = 0 To g_db.eo2_npas - 1
			For ises = 0 To g_db.cc2_nses(icas) - 1
				Try
					g_db.cc3_soll_eo_Nz(icas, ises, iop, Double.Parse(csv(isxd, 2)))
					g_db.cc3_soll_eo_Mx(icas, ises, iop, Double.Parse(csv(isxd, 3)))
					g_db.cc3_soll_eo_My(icas, ises, iop, Double.Parse(csv(isxd, 4)))
					g_db.cc3_soll_eo_Nx(icas, ises, iop, Double.Parse(csv(isxd, 5)))
					g_db.cc3_soll_eo_Ny(icas, ises, iop, Double.Parse(csv(isxd, 6)))
					g_db.cc3_soll_eo_Mz(icas, ises, iop, Double.Parse(csv(isxd, 7)))
				Catch ex As Exception
					g_db.cc3_soll_eo_Nz(icas, ises, iop, 0)
					g_db.cc3_soll_eo_Mx(icas, ises, iop, 0)
					g_db.cc3_soll_eo_My(icas, ises, iop, 0)
					g_db.cc3_soll_eo_Nx(icas, ises, iop, 0)
					g_db.cc3_soll_eo_Ny(icas, ises, iop, 0)
					g_db.cc3_soll_eo_Mz(icas, ises, iop, 0)
				End Try

				isxd += 1
			Next
		Next

		' rilegge i dati
		m_DisattivaEvento = True
		CtrAggiornaSoll(c_cas.GriSelRig)
		m_prc.OFAggiorna(Me)
		m_DisattivaEvento = False
	End Sub

#End Region

#Region "Menu Riga"

	' aggiunge un caso
	Private Sub c_cas_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cas_agg.Click
		' The lock is checked again here even though the button is disabled while locked.
		If c_blctab.Checked Then Exit Sub

		' aggiunge un caso di carico
		Dim iret As Integer
		Dim nses As Integer
		nses = CInt(c_cas_ainses.Value)
		' The number of sextets for the new case comes from the spinner. The code maps return
		' value 1 to the case-limit message and 2 to the sextet-limit message; any other value is
		' treated as success.
		iret = g_db.db3_aggiungi_caso(nses)
		Select Case iret
			Case 1
				MessageBox.Show("Raggiunto il numero massimo di casi.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Case 2
				MessageBox.Show("Raggiunto il numero massimo di sestetti.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Case Else
				m_DisattivaEvento = True
				CtrAggiorna()
				' attiva l'ultimo caso
				c_cas.GriAttivaRiga(g_db.cc2_nro - 1)
				CtrAggiornaSoll(c_cas.GriSelRig)
				m_prc.OFAggiorna(Me)
				m_DisattivaEvento = False
		End Select
	End Sub

	' inserisce un caso
	Private Sub c_cas_ins_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cas_ins.Click
		If c_blctab.Checked Then Exit Sub

		Dim icas As Integer
		icas = c_cas.GriSelRig
		' Insertion needs a selected row, which is passed to db3_inserisci_caso as the position.
		If icas < 0 Then
			MessageBox.Show("Selezionare una riga.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Exit Sub
		End If

		' inserisce un caso di carico
		Dim iret As Integer
		Dim nses As Integer
		nses = CInt(c_cas_ainses.Value)
		iret = g_db.db3_inserisci_caso(icas, nses)
		Select Case iret
			Case 1
				MessageBox.Show("Raggiunto il numero massimo di casi.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Case 2
				MessageBox.Show("Raggiunto il numero massimo di sestetti.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Case Else
				m_DisattivaEvento = True
				CtrAggiorna()
				' attiva il caso inserito
				c_cas.GriAttivaRiga(icas)
				CtrAggiornaSoll(c_cas.GriSelRig)
				m_prc.OFAggiorna(Me)
				m_DisattivaEvento = False
		End Select
	End Sub

	' aggiunge sestetti
	Private Sub c_cas_aggses_Click(sender As System.Object, e As System.EventArgs) Handles c_cas_aggses.Click
		If c_blctab.Checked Then Exit Sub

		Dim icas As Integer
		icas = c_cas.GriSelRig
		If icas < 0 Then
			MessageBox.Show("Selezionare una riga.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Exit Sub
		End If

		' aggiunge dei sestetti
		Dim iret As Integer
		Dim nses As Integer
		nses = CInt(c_cas_ainses.Value)
		' Adds as many sextets as the spinner shows to the selected case; a return value of 1 is
		' reported as the sextet limit.
		iret = g_db.db3_aggiungi_sestetti(icas, nses)
		Select Case iret
			Case 1
				MessageBox.Show("Raggiunto il numero massimo di sestetti.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Case Else
				m_DisattivaEvento = True
				CtrAggiorna()
				' riattiva il caso selezionato
				c_cas.GriAttivaRiga(icas)
				CtrAggiornaSoll(c_cas.GriSelRig)
				m_prc.OFAggiorna(Me)
				m_DisattivaEvento = False
		End Select
	End Sub

	' elimina un caso
	Private Sub c_cas_eli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cas_eli.Click
		If c_blctab.Checked Then Exit Sub

		' elimina un caso di carico
		If g_db.cc2_nro <= 0 Then
			MessageBox.Show("Raggiunto il numero minimo di casi.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Exit Sub
		End If

		Dim icas As Integer
		icas = c_cas.GriSelRig
		' With no valid selection, the last case is deleted.
		If icas < 0 OrElse icas >= g_db.cc2_nro Then icas = g_db.cc2_nro - 1
		If icas >= 0 Then
			g_db.db3_elimina_caso(icas)
			' The row to select is clamped to the new last row. For example, with 3 cases,
			' deleting row 2 leaves 2 cases and selects row 1; deleting the only case gives -1, so
			' no row is activated.
			icas = Math.Min(icas, g_db.cc2_nro - 1)

			m_DisattivaEvento = True
			CtrAggiorna()
			If icas >= 0 Then c_cas.GriAttivaRiga(icas)
			CtrAggiornaSoll(c_cas.GriSelRig)
			m_prc.OFAggiorna(Me)
			m_DisattivaEvento = False
		End If
	End Sub

	' elimina un sestetto
	Private Sub c_cas_elises_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cas_elises.Click
		If c_blctab.Checked Then Exit Sub

		Dim icas As Integer
		icas = c_cas.GriSelRig
		If icas < 0 Then
			MessageBox.Show("Selezionare una riga.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Exit Sub
		End If

		' elimina un sestetto dal caso di carico
		If g_db.cc2_nses(icas) <= 1 Then
			MessageBox.Show("Raggiunto il numero minimo di sestetti.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Exit Sub
		End If

		Dim ises As Integer
		' Deletes the sextet shown in the 1-based spinner. Out-of-range values skip the deletion,
		' but the window is refreshed anyway.
		ises = CInt(c_cas_ises.Value) - 1
		If ises >= 0 AndAlso ises < g_db.cc2_nses(icas) Then
			g_db.db3_elimina_sestetto(icas, ises)
		End If

		m_DisattivaEvento = True
		CtrAggiorna()
		' riattiva il caso selezionato
		c_cas.GriAttivaRiga(icas)
		CtrAggiornaSoll(c_cas.GriSelRig)
		m_prc.OFAggiorna(Me)
		m_DisattivaEvento = False
	End Sub

#End Region

#Region "Menu Tabella"

	' duplica con coefficiente
	Private Sub c_cas_dup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cas_dup.Click
		Dim coe As Double
		' The same coefficient field serves both duplicate and multiply; only strictly positive
		' values are accepted.
		coe = c_cas_dupcoe.NumValore
		If coe <= 0 Then
			MessageBox.Show("Scegliere un coefficiente maggiore di 0.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Exit Sub
		End If

		Dim icas As Integer
		icas = c_cas.GriSelRig
		If icas < 0 Then
			MessageBox.Show("Selezionare una riga.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Exit Sub
		End If

		Dim iret As Integer
		' Copies the selected case, scaled by coe, through g_db. Return values 1 and 2 map to the
		' case and sextet limit messages, and on success the new last row is selected.
		iret = g_db.db3_duplica_caso(icas, coe)
		Select Case iret
			Case 1
				MessageBox.Show("Raggiunto il numero massimo di casi.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Case 2
				MessageBox.Show("Raggiunto il numero massimo di sestetti.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Case Else
				m_DisattivaEvento = True
				CtrAggiorna()
				' attiva l'ultimo caso
				c_cas.GriAttivaRiga(g_db.cc2_nro - 1)
				CtrAggiornaSoll(c_cas.GriSelRig)
				m_prc.OFAggiorna(Me)
				m_DisattivaEvento = False
		End Select
	End Sub

	' moltiplica con coefficiente
	Private Sub c_cas_mol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cas_mol.Click
		Dim coe As Double
		coe = c_cas_dupcoe.NumValore
		If coe <= 0 Then
			MessageBox.Show("Scegliere un coefficiente maggiore di 0.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Exit Sub
		End If

		Dim icas As Integer
		icas = c_cas.GriSelRig
		If icas < 0 Then
			MessageBox.Show("Selezionare una riga.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Exit Sub
		End If

		' Scales the selected case in place. The row count does not change, so the current
		' selection is kept without reactivating a row.
		g_db.cc3_moltiplica_caso(icas, coe)

		m_DisattivaEvento = True
		CtrAggiorna()
		CtrAggiornaSoll(c_cas.GriSelRig)
		m_prc.OFAggiorna(Me)
		m_DisattivaEvento = False
	End Sub

	' svuota tutta la lista
	Private Sub c_cas_svu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cas_svu.Click
		If c_blctab.Checked Then Exit Sub
		' The dialog offers only Yes and No, so anything other than No empties the table.
		If MessageBox.Show("Eliminare tutti i casi di carico?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then Exit Sub
		g_db.db3_svuota_casi()

		m_DisattivaEvento = True
		CtrAggiorna()
		CtrAggiornaSoll(c_cas.GriSelRig)
		m_prc.OFAggiorna(Me)
		m_DisattivaEvento = False
	End Sub

	' proponi casi
	Private Sub c_cas_pre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cas_pre.Click
		If c_blctab.Checked Then Exit Sub
		' The dialog changes g_db itself. This form reloads only when the dialog returns OK, and
		' Using disposes the dialog on both paths.
		Using dlg As New DlgProponiCasi()
			If dlg.ShowDialog() <> Windows.Forms.DialogResult.OK Then
				Exit Sub
			End If
		End Using
		m_DisattivaEvento = True
		CtrAggiorna()
		CtrAggiornaSoll(c_cas.GriSelRig)
		m_prc.OFAggiorna(Me)
		m_DisattivaEvento = False
	End Sub

#End Region

#Region "Opzioni di visualizzazione"

	''' <summary>
	''' Both radio buttons raise CheckedChanged when the choice changes, so only the one that
	''' becomes checked acts. It stores the source in cc2_orso, makes its own grid editable unless
	''' locked, and moves the tab icon.
	''' </summary>
	Private Sub c_orso_pm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_orso_pm.CheckedChanged
		If m_DisattivaEvento Then Exit Sub

		m_DisattivaEvento = True
		If c_orso_pm.Checked Then
			If c_blctab.Checked Then
				c_ses_pm.GriSolaLettura = True
				c_ses_eo.GriSolaLettura = True
			Else
				c_ses_pm.GriSolaLettura = False
				c_ses_eo.GriSolaLettura = True
			End If

			' cc2_orso is the value that CtrAggiornaSoll and c_blctab_CheckedChanged later use to
			' decide which grid is editable.
			g_db.cc2_orso = OrigineSollecitazioni.PuntiMaglia

			c_tab_ses_p0.ImageIndex = 0
			c_tab_ses_p1.ImageIndex = -1
			m_prc.OFAggiorna(Me)
		End If
		m_DisattivaEvento = False
	End Sub

	Private Sub c_orso_eo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_orso_eo.CheckedChanged
		If m_DisattivaEvento Then Exit Sub

		m_DisattivaEvento = True
		If c_orso_eo.Checked Then
			If c_blctab.Checked Then
				c_ses_pm.GriSolaLettura = True
				c_ses_eo.GriSolaLettura = True
			Else
				c_ses_pm.GriSolaLettura = True
				c_ses_eo.GriSolaLettura = False
			End If

			c_tab_ses_p0.ImageIndex = -1
			c_tab_ses_p1.ImageIndex = 0
			' Mirror of the mesh-point handler for the application-point source.
			g_db.cc2_orso = OrigineSollecitazioni.EntitaOscura
			m_prc.OFAggiorna(Me)
		End If
		m_DisattivaEvento = False
	End Sub

	''' <summary>
	''' Locking makes all three grids read-only. Unlocking restores the rule from CtrAggiornaSoll:
	''' only the grid matching cc2_orso becomes editable.
	''' </summary>
	Private Sub c_blctab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_blctab.CheckedChanged
		If m_DisattivaEvento Then Exit Sub
		m_DisattivaEvento = True
		' aggiorna le tabelle
		If c_blctab.Checked Then
			c_cas.GriSolaLettura = True
			c_ses_pm.GriSolaLettura = True
			c_ses_eo.GriSolaLettura = True
		Else
			c_cas.GriSolaLettura = False
			c_ses_pm.GriSolaLettura = (g_db.cc2_orso <> OrigineSollecitazioni.PuntiMaglia)
			c_ses_eo.GriSolaLettura = (g_db.cc2_orso <> OrigineSollecitazioni.EntitaOscura)
		End If

		' The same set of controls is switched in CtrAggiorna and must stay in step with it.
		c_cas_agg.Enabled = Not c_blctab.Checked
		c_cas_ins.Enabled = Not c_blctab.Checked
		c_cas_aggses.Enabled = Not c_blctab.Checked
		c_cas_elises.Enabled = Not c_blctab.Checked
		c_cas_ainsestxt.Enabled = Not c_blctab.Checked
		c_cas_ainses.Enabled = Not c_blctab.Checked
		c_cas_ises.Enabled = Not c_blctab.Checked
		c_cas_eli.Enabled = Not c_blctab.Checked
		c_cas_svu.Enabled = Not c_blctab.Checked
		c_cas_pre.Enabled = Not c_blctab.Checked
		c_cas_dup.Enabled = Not c_blctab.Checked
		c_cas_mol.Enabled = Not c_blctab.Checked
		c_cas_dupcoetxt.Enabled = Not c_blctab.Checked
		c_cas_dupcoe.Enabled = Not c_blctab.Checked

		m_DisattivaEvento = False
	End Sub

	' esci dal programma
	Private Sub m_stru_esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_esci.Click
		' The menu item forwards to the toolbar handler, so closing goes through a single path.
		c_tool_esci_Click(sender, e)
	End Sub

	' esci dal programma
	Private Sub c_tool_esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_esci.Click
		' Close raises OnClosing, which moves focus to a button after the base handler has run.
		Me.Close()
	End Sub

#End Region

End Class
