Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports OmniaIS
Imports OmniaIS.Standard
Imports OmniaIS.Geo

Partial Friend Class DBPalificate

#Region "Database palificate - Proprieta' geologiche - Falde"

#Region "Database palificate - Proprieta' geologiche - Falde - 3. lista funzioni"

    ' aggiungi nuova falda
    Friend Sub st3_aggiungi_falda(ByVal pst As Integer)
        ' A count of zero or below is treated as an empty list; the first table always gets the
        ' same fixed values and the count becomes 1.
        If st2_falnro(pst) <= 0 Then
            st2_falz0(pst, 0) = -600.0#
            st2_falz1(pst, 0) = -1000.0#
            st2_falgw(pst, 0) = 0.000980665
            st2_falatt(pst, 0) = True
            st2_faluzp(pst, 0) = False
            st2_falzp(pst, 0) = -600.0#
            st2_falnro(pst) = 1
        Else
            ' A later table starts 100 below the bottom of the previous one and is 300 thick:
            ' after a bottom at -1000 the new one spans -1100 to -1400.
            st2_falz0(pst, st2_falnro(pst)) = st2_falz1(pst, st2_falnro(pst) - 1) - 100.0#
            st2_falz1(pst, st2_falnro(pst)) = st2_falz0(pst, st2_falnro(pst)) - 300.0#
            st2_falgw(pst, st2_falnro(pst)) = 0.000980665
            st2_falatt(pst, st2_falnro(pst)) = True
            st2_faluzp(pst, st2_falnro(pst)) = False
            ' The extra level starts at the table's own top, as it does for the first table.
            st2_falzp(pst, st2_falnro(pst)) = st2_falz0(pst, st2_falnro(pst))
            st2_falnro(pst) += 1
        End If
    End Sub
    'inserisci nuova falda
    Friend Sub st3_inserisci_falda(ByVal pst As Integer, ByVal ind As Integer)
        ' An index at or past the count appends instead of inserting.
        If ind >= st2_falnro(pst) Then
            st3_aggiungi_falda(pst)
            Exit Sub
        End If
        'nuovo intervallo
        Dim newh As Double = st2_falz0(pst, ind) - st2_falz1(pst, ind) + 100.0#
        'scorrimento falde successive
        Dim ii As Integer
        ' The loop runs from the last table back to ind so each record is copied into the slot
        ' below it before that slot is overwritten; running forward would spread one record over
        ' all slots.
        For ii = st2_falnro(pst) - 1 To ind Step -1
            st3_copia_falda(pst, ii, ii + 1)
            ' Each shifted table is lowered by newh after being copied, so its top, bottom and
            ' extra level keep their spacing. The slot at ind is never rewritten, so the inserted
            ' table starts as a copy of the table that was there.
            st2_falz0(pst, ii + 1) = st2_falz0(pst, ii) - newh
            st2_falz1(pst, ii + 1) = st2_falz1(pst, ii) - newh
            st2_falzp(pst, ii + 1) = st2_falzp(pst, ii) - newh
        Next ii
        'nuova falda
        st2_falnro(pst) += 1
    End Sub
    ' elimina una falda
    Friend Sub st3_elimina_falda(ByVal pst As Integer, ByVal pfald As Integer)
        Dim ii As Integer
        ' Later tables move up one slot each; the last slot is then passed to st3_azzera_falda and
        ' dropped from the count.
        For ii = pfald To st2_falnro(pst) - 2
            st3_copia_falda(pst, ii + 1, ii)
        Next ii
        st3_azzera_falda(pst, st2_falnro(pst) - 1)
        st2_falnro(pst) -= 1
    End Sub

    'copia il contenuto di una falda in un altra
    Friend Sub st3_copia_falda(ByVal pst As Integer, ByVal punori As Integer, ByVal pundest As Integer)
        ' Every field of a groundwater table must be listed here; insert and delete move tables
        ' only through this copy, so a field left out would stay behind at its old slot.
        st2_falz0(pst, pundest) = st2_falz0(pst, punori)
        st2_falz1(pst, pundest) = st2_falz1(pst, punori)
        st2_falgw(pst, pundest) = st2_falgw(pst, punori)
        st2_falatt(pst, pundest) = st2_falatt(pst, punori)
        st2_faluzp(pst, pundest) = st2_faluzp(pst, punori)
        st2_falzp(pst, pundest) = st2_falzp(pst, punori)
    End Sub

    ' svuota lista falde
    Friend Sub st3_svuota_falde(ByVal pst As Integer)
        Dim ii As Integer
        ' Only the counted tables are passed to st3_azzera_falda before the count is set to 0.
        For ii = 0 To st2_falnro(pst) - 1
            st3_azzera_falda(pst, ii)
        Next ii
        st2_falnro(pst) = 0
    End Sub

#End Region

#End Region

#Region "Prove SPT"

#Region "Prove SPT - 3. lista funzioni (set alto livello)"

    ''' <summary>
    ''' Restituisce il nome da visualizzare per la prova SPT specificata
    ''' </summary>
    Friend Function ps3_nome_prova_(ByVal pspt As Integer, ByVal indi As Boolean, _
                                    ByVal desc As Boolean) As String
        ' Numbers shown are one-based: index 0 gives "SPT 1" or "SPT 1 (name)". Without indi the
        ' name alone is returned, or "Prova SPT n" when it is empty; with neither flag the result
        ' is empty.
        If indi Then
            If desc AndAlso Not String.IsNullOrEmpty(ps2_nome(pspt)) Then _
                Return String.Format("SPT {0} ({1})", pspt + 1, ps2_nome(pspt))
            Return String.Format("SPT {0}", pspt + 1)
        Else
            If desc Then
                If Not String.IsNullOrEmpty(ps2_nome(pspt)) Then
                    Return ps2_nome(pspt)
                Else
                    Return String.Format("Prova SPT {0}", pspt + 1)
                End If
            Else
                Return String.Empty
            End If
        End If
    End Function

    Friend Function ps3_sigla_prova_(ByVal ind As Integer) As String
        ' The short code is one-based with no space: index 0 gives "SPT1".
        Return String.Format("SPT{0}", ind + 1)
    End Function

#End Region

#Region "Prove SPT - 4. lista funzioni (set basso livello)"

    'azzera dati singola prova spt
    Friend Sub ps3_azzera_prova(ByVal ind As Integer)
        'q. dati generali
        ps2_ptnro(ind) = 0
        ps2_nome(ind) = String.Empty
        'q. dati punti prova
        For ii As Integer = 0 To 2000
            ps2_ptz(ind, ii) = 0.0#
            ps2_ptn(ind, ii) = 0
        Next ii
    End Sub
    'pretabella singola prova spt
    Friend Sub ps3_predef_prova(ByVal ind As Integer)
        'q. dati generali
        ps2_nome(ind) = String.Empty
        ' Only the name and count are reset; point values left in the slot are outside the count,
        ' and every routine here stops at ptnro.
        ps2_ptnro(ind) = 0
    End Sub
    'aggiungi nuova prova spt
    Friend Sub ps3_aggiungi_prova()
        'azzera nuova prova
        ps3_predef_prova(ps2_nro)
        'aumenta numero
        ps2_nro += 1
    End Sub
    'inserisci nuova prova spt alla posizione specificata
    Friend Sub ps3_inserisci_prova(ByVal ind As Integer)
        'scorrimento prove successive
        For ii As Integer = ps2_nro - 1 To ind Step -1
            ' The loop runs backwards from the last test so each test is copied before its slot is
            ' written over.
            ps3_copia_prova(ii, ii + 1)
        Next ii
        'azzera nuova prova
        ps3_predef_prova(ind)
        'aumenta numero
        ps2_nro += 1
    End Sub
    ''' <summary> elimina una prova => elimina tutti punti di tutti gli strati della prova,
    ''' gli strati restano intatti </summary>
    Friend Sub ps3_elimina_prova(ByVal pps As Integer)
        For ii As Integer = pps To ps2_nro - 2
            ps3_copia_prova(ii + 1, ii)
        Next ii
        ' The freed last slot is fully cleared, points included, before the count drops.
        ps3_azzera_prova(ps2_nro - 1)
        ps2_nro -= 1
    End Sub
    'copia contenuto prova
    Friend Sub ps3_copia_prova(ByVal punori As Integer, ByVal pundest As Integer)
        'q. dati generali
        ps2_nome(pundest) = ps2_nome(punori)
        ps2_ptnro(pundest) = ps2_ptnro(punori)
        'q. dati punti prova
        For ii As Integer = 0 To ps2_ptnro(pundest) - 1
            ps2_ptz(pundest, ii) = ps2_ptz(punori, ii)
            ps2_ptn(pundest, ii) = ps2_ptn(punori, ii)
        Next ii
    End Sub

    'svuota prove spt
    Friend Sub ps3_svuota_prove()
        ' Each counted test is fully cleared before the count is set to 0.
        For ii As Integer = 0 To ps2_nro - 1
            ps3_azzera_prova(ii)
        Next ii
        ps2_nro = 0
    End Sub

#End Region

#Region "Prove SPT - Punti - 4. lista funzioni (basso livello)"

    'aggiungi nuovo punto
    Friend Sub ps3_aggiungi_punto(ByVal pps As Integer)
        If ps2_ptnro(pps) <= 0 Then
            ps2_ptz(pps, 0) = 0.0#
            ps2_ptn(pps, 0) = 0
            ps2_ptnro(pps) = 1
        Else
            ' A new point goes 100 below the previous one and repeats its N, e.g. a last depth of
            ' -300 gives -400.
            ps2_ptz(pps, ps2_ptnro(pps)) = ps2_ptz(pps, ps2_ptnro(pps) - 1) - 100.0#
            ps2_ptn(pps, ps2_ptnro(pps)) = ps2_ptn(pps, ps2_ptnro(pps) - 1)
            ps2_ptnro(pps) += 1
        End If
    End Sub
    'inserisci nuovo punto
    Friend Sub ps3_inserisci_punto(ByVal pps As Integer, ByVal ind As Integer)
        ' An empty test gets its first point through the append path.
        If ps2_ptnro(pps) <= 0 Then
            ps3_aggiungi_punto(pps)
            Exit Sub
        End If
        'nuova quota
        Dim quo As Double = ps2_ptz(pps, 0) + 100.0#
        If ind > 0 Then
            quo = 0.5 * (ps2_ptz(pps, ind - 1) + ps2_ptz(pps, ind))
        End If
        'scorrimento punti successivi
        For ii As Integer = ps2_ptnro(pps) - 1 To ind Step -1
            ' Points are shifted down from the last one back to ind so none is overwritten before
            ' it moves.
            ps2_ptz(pps, ii + 1) = ps2_ptz(pps, ii)
            ps2_ptn(pps, ii + 1) = ps2_ptn(pps, ii)
        Next ii
        'nuovo punto
        ps2_ptnro(pps) += 1
        ' The count has already grown; the new point gets its depth here and an N of 0.
        ps2_ptz(pps, ind) = quo
        ps2_ptn(pps, ind) = 0
    End Sub
    ' elimina il punto ne' di una prova
    Friend Sub ps3_elimina_punto(ByVal pps As Integer, ByVal ppt As Integer)
        For ii As Integer = ppt To ps2_ptnro(pps) - 2
            ps2_ptz(pps, ii) = ps2_ptz(pps, ii + 1)
            ps2_ptn(pps, ii) = ps2_ptn(pps, ii + 1)
        Next ii
        ' After the shift the last slot holds a duplicate, so it is zeroed before the count drops.
        ps2_ptz(pps, ps2_ptnro(pps) - 1) = 0.0#
        ps2_ptn(pps, ps2_ptnro(pps) - 1) = 0
        ps2_ptnro(pps) -= 1
    End Sub
    ' svuota lista punti
    Friend Sub ps3_svuota_punti(ByVal pps As Integer)
        For ii As Integer = 0 To ps2_ptnro(pps) - 1
            ps2_ptz(pps, ii) = 0.0#
            ps2_ptn(pps, ii) = 0
        Next ii
        ps2_ptnro(pps) = 0
    End Sub

#End Region

#Region "Prove SPT - funzioni scambio dati col modello"

    ''' <summary>
    ''' Calcola i valori minimo e massimo delle nspt per la prova specificata
    ''' </summary>
    ''' <param name="nmin">valore minimo</param>
    ''' <param name="nmax">valore massimo</param>
    ''' <param name="imin">indice di profondita' valore minimo (se valore non minimo = -1)</param>
    ''' <param name="imax">indice di profondita' valore massimo (se valore non massimo = -1)</param>
    Friend Sub ps3_minmax_n(ByVal pps As Integer, _
                            ByRef nmin As Integer, ByRef nmax As Integer, _
                            ByRef imin As Integer, ByRef imax As Integer)
        nmin = 0 : nmax = 0
        imin = -1 : imax = -1
        If ps2_ptnro(pps) <= 0 Then Exit Sub
        nmin = ps2_ptn(pps, 0)
        nmax = ps2_ptn(pps, 0)
        imin = 0 : imax = 0
        For ii As Integer = 1 To ps2_ptnro(pps) - 1
            ' Strict comparisons keep the lowest index on ties, so imin and imax point to the
            ' first point that reaches the extreme value.
            If nmin > ps2_ptn(pps, ii) Then
                nmin = ps2_ptn(pps, ii)
                imin = ii
            End If
            If nmax < ps2_ptn(pps, ii) Then
                nmax = ps2_ptn(pps, ii)
                imax = ii
            End If
        Next ii
    End Sub

    ''' <summary>
    ''' Calcola i valori minimo e massimo delle nspt per l'insieme di prove specificato
    ''' </summary>
    ''' <param name="nmin">valore minimo</param>
    ''' <param name="nmax">valore massimo</param>
    Friend Sub ps3_minmax_n(ByVal pps() As Integer, ByRef nmin As Integer, ByRef nmax As Integer)
        nmin = 0 : nmax = 0
        Dim ipps_nmin As Integer = -1
        Dim ipps_nmax As Integer = -1
        For ii As Integer = 0 To pps.Length - 1
            Dim nmin_p As Integer = 0
            Dim ipts_nmin_p As Integer = -1
            Dim nmax_p As Integer = 0
            Dim ipts_nmax_p As Integer = -1
            ps3_minmax_n(pps(ii), nmin_p, nmax_p, ipts_nmin_p, ipts_nmax_p)
            ' The ipps_nmin < 0 test lets the first test seed the result, so the starting zeros do
            ' not win over real values. With an empty array both results stay 0.
            If ipps_nmin < 0 OrElse nmin_p < nmin Then
                nmin = nmin_p
                ipps_nmin = ii
            End If
            If ipps_nmax < 0 OrElse nmax_p > nmax Then
                nmax = nmax_p
                ipps_nmax = ii
            End If
        Next ii
    End Sub

    ''' <summary>
    ''' Calcola i valori di quota dei punti alle estremita' della prova specificata
    ''' </summary>
    ''' <param name="z0">valore quota punto piu' alto della prova</param>
    ''' <param name="z1">valore quota punto piu' basso della prova</param>
    Friend Sub ps3_estremi_z(ByVal pps As Integer, ByRef z0 As Double, ByRef z1 As Double)
        ' A test with no points reports 0 for both ends.
        If ps2_ptnro(pps) <= 0 Then
            z0 = 0.0#
            z1 = 0.0#
        Else
            ' z0 is the first point and z1 the last; they are the top and bottom as long as the
            ' points stay in descending depth, as the add and insert routines place them.
            z0 = ps2_ptz(pps, 0)
            z1 = ps2_ptz(pps, ps2_ptnro(pps) - 1)
        End If
    End Sub

    ''' <summary>
    ''' Funzione per la costruzione di una geoprova SPT da una prova SPT dei palificate.
    ''' La prova viene ritornata con i punti indicati per N1,N2,N3 e non popola gli elementi
    ''' Fi,E,Condizioni drenaggio
    ''' </summary>
    ''' <param name="pps">indice prova spt da considerare</param>
    ''' <returns>geoprova</returns>
    Friend Function ps3_geoprova_(ByVal pps As Integer) As OmniaIS.GeoProvaSPT
        Dim gps = New OmniaIS.GeoProvaSPT()

        gps.NumeroSondaggi = ps2_ptnro(pps)
        For ii As Integer = 0 To ps2_ptnro(pps) - 1
            gps.Z(ii) = ps2_ptz(pps, ii)
            ' N1 and N2 are written as zero and the measured blow count goes to N3 only.
            gps.N1(ii) = 0.0#
            gps.N2(ii) = 0.0#
            gps.N3(ii) = ps2_ptn(pps, ii)
        Next ii

        Return gps
    End Function

    ''' <summary>
    ''' Ritorna la lista delle prove spt utilizzate per il calcolo del modello
    ''' </summary>
    ''' <param name="ppm">indice del modello</param>
    Friend Function ps3_lista_prove_da_pm_(ByVal ppm As Integer) As Integer()

        ' An empty array, not Nothing, comes back when the model lists no tests, so callers can
        ' loop on Length without a check.
        If pm2_nspt(ppm) <= 0 Then
            Return New Integer() {}
        End If

        ' The capacity is set from the count, and the indices keep the order stored for the model.
        Dim lista As New List(Of Integer)(pm2_nspt(ppm))
        For ii As Integer = 0 To pm2_nspt(ppm) - 1
            lista.Add(pm2_ispt(ppm, ii))
        Next

        Return lista.ToArray()
    End Function
#End Region

#End Region

#Region "Prove CPT"

#Region "Prove CPT - 3. lista funzioni (set alto livello)"

    ''' <summary>
    ''' Restituisce il nome da visualizzare per la prova CPT specificata
    ''' </summary>
    Friend Function pc3_nome_prova_(ByVal pcpt As Integer, ByVal indi As Boolean, _
                                    ByVal desc As Boolean) As String
        ' Numbers shown are one-based: index 0 gives "CPT 1" or "CPT 1 (name)". Without indi the
        ' name alone is returned, or "Prova CPT n" when it is empty; with neither flag the result
        ' is empty.
        If indi Then
            If desc AndAlso Not String.IsNullOrEmpty(pc2_nome(pcpt)) Then _
                Return String.Format("CPT {0} ({1})", pcpt + 1, pc2_nome(pcpt))
            Return String.Format("CPT {0}", pcpt + 1)
        Else
            If desc Then
                If Not String.IsNullOrEmpty(pc2_nome(pcpt)) Then
                    Return pc2_nome(pcpt)
                Else
                    Return String.Format("Prova CPT {0}", pcpt + 1)
                End If
            Else
                Return String.Empty
            End If
        End If
    End Function

    Friend Function pc3_sigla_prova_(ByVal ind As Integer) As String
        Return String.Format("CPT{0}", ind + 1)
    End Function

#End Region

#Region "Prove CPT - 4. lista funzioni (set basso livello)"

    'azzera dati singola prova cpt
    Friend Sub pc3_azzera_prova(ByVal ind As Integer)
        'q. dati generali
        pc2_ptnro(ind) = 0 : pc2_nome(ind) = String.Empty
        'q. dati punti prova
        For ii As Integer = 0 To 2000
            pc2_ptz(ind, ii) = 0.0#
            pc2_ptqc(ind, ii) = 0.0#
            pc2_ptfs(ind, ii) = 0.0#
        Next ii
    End Sub
    'pretabella singola prova cpt
    Friend Sub pc3_predef_prova(ByVal ind As Integer)
        'q. dati generali
        pc2_nome(ind) = String.Empty
        pc2_ptnro(ind) = 0
    End Sub
    'aggiungi nuova prova cpt
    Friend Sub pc3_aggiungi_prova()
        'azzera nuova prova
        pc3_predef_prova(pc2_nro)
        'aumenta numero
        pc2_nro += 1
    End Sub
    'inserisci nuova prova cpt alla posizione specificata
    Friend Sub pc3_inserisci_prova(ByVal ind As Integer)
        'scorrimento prove successive
        For ii As Integer = pc2_nro - 1 To ind Step -1
            pc3_copia_prova(ii, ii + 1)
        Next ii
        'azzera nuova prova
        pc3_predef_prova(ind)
        'aumenta numero
        pc2_nro += 1
    End Sub
    ''' <summary> elimina una prova => elimina tutti punti di tutti gli strati della prova,
    ''' gli strati restano intatti </summary>
    Friend Sub pc3_elimina_prova(ByVal ppc As Integer)
        For ii As Integer = ppc To pc2_nro - 2
            pc3_copia_prova(ii + 1, ii)
        Next ii
        pc3_azzera_prova(pc2_nro - 1)
        pc2_nro -= 1
    End Sub
    'copia contenuto prova
    Friend Sub pc3_copia_prova(ByVal punori As Integer, ByVal pundest As Integer)
        'q. dati generali
        pc2_nome(pundest) = pc2_nome(punori)
        pc2_ptnro(pundest) = pc2_ptnro(punori)
        'q. dati punti prova
        For ii As Integer = 0 To pc2_ptnro(pundest) - 1
            pc2_ptz(pundest, ii) = pc2_ptz(punori, ii)
            pc2_ptqc(pundest, ii) = pc2_ptqc(punori, ii)
            pc2_ptfs(pundest, ii) = pc2_ptfs(punori, ii)
        Next ii
    End Sub
    'svuota prove cpt
    Friend Sub pc3_svuota_prove()
        For ii As Integer = 0 To pc2_nro - 1
            pc3_azzera_prova(ii)
        Next ii
        pc2_nro = 0
    End Sub

#End Region

#Region "Prove CPT - Punti - 4. lista funzioni (basso livello)"

    'aggiungi nuovo punto
    Friend Sub pc3_aggiungi_punto(ByVal ppc As Integer)
        If pc2_ptnro(ppc) <= 0 Then
            pc2_ptz(ppc, 0) = 0.0#
            pc2_ptqc(ppc, 0) = 0.0#
            pc2_ptfs(ppc, 0) = 0.0#
            pc2_ptnro(ppc) = 1
        Else
            ' The CPT step is 10, not 100: a last depth of -50 gives -60, with qc and fs repeated
            ' from the previous point.
            pc2_ptz(ppc, pc2_ptnro(ppc)) = pc2_ptz(ppc, pc2_ptnro(ppc) - 1) - 10.0#
            pc2_ptqc(ppc, pc2_ptnro(ppc)) = pc2_ptqc(ppc, pc2_ptnro(ppc) - 1)
            pc2_ptfs(ppc, pc2_ptnro(ppc)) = pc2_ptfs(ppc, pc2_ptnro(ppc) - 1)
            pc2_ptnro(ppc) += 1
        End If
    End Sub
    'inserisci nuovo punto
    Friend Sub pc3_inserisci_punto(ByVal pps As Integer, ByVal ind As Integer)
        If pc2_ptnro(pps) <= 0 Then
            pc3_aggiungi_punto(pps)
            Exit Sub
        End If
        'nuova quota
        Dim quo As Double = pc2_ptz(pps, 0) + 100.0#
        If ind > 0 Then
            quo = 0.5 * (pc2_ptz(pps, ind - 1) + pc2_ptz(pps, ind))
        End If
        'scorrimento punti successivi
        For ii As Integer = pc2_ptnro(pps) - 1 To ind Step -1
            pc2_ptz(pps, ii + 1) = pc2_ptz(pps, ii)
            pc2_ptfs(pps, ii + 1) = pc2_ptfs(pps, ii)
            pc2_ptqc(pps, ii + 1) = pc2_ptqc(pps, ii)
        Next ii
        'nuovo punto
        pc2_ptnro(pps) += 1
        ' The count has already grown; the new point gets its depth here with qc and fs at 0.
        pc2_ptz(pps, ind) = quo
        pc2_ptfs(pps, ind) = 0
        pc2_ptqc(pps, ind) = 0
    End Sub
    ' elimina il punto ne' di una prova
    Friend Sub pc3_elimina_punto(ByVal ppc As Integer, ByVal ppt As Integer)
        For ii As Integer = ppt To pc2_ptnro(ppc) - 2
            pc2_ptz(ppc, ii) = pc2_ptz(ppc, ii + 1)
            pc2_ptqc(ppc, ii) = pc2_ptqc(ppc, ii + 1)
            pc2_ptfs(ppc, ii) = pc2_ptfs(ppc, ii + 1)
        Next ii
        ' After the shift the last slot holds a duplicate, so it is zeroed before the count drops.
        pc2_ptz(ppc, pc2_ptnro(ppc) - 1) = 0.0#
        pc2_ptqc(ppc, pc2_ptnro(ppc) - 1) = 0.0#
        pc2_ptfs(ppc, pc2_ptnro(ppc) - 1) = 0.0#
        pc2_ptnro(ppc) -= 1
    End Sub
    ' svuota lista punti
    Friend Sub pc3_svuota_punti(ByVal ppc As Integer)
        For ii As Integer = 0 To pc2_ptnro(ppc) - 1
            pc2_ptz(ppc, ii) = 0.0#
            pc2_ptqc(ppc, ii) = 0.0#
            pc2_ptfs(ppc, ii) = 0.0#
        Next ii
        pc2_ptnro(ppc) = 0
    End Sub
#End Region

#Region "Prove CPT - funzioni scambio dati col modello"

    ''' <summary>
    ''' Calcola i valori minimo e massimo delle qc per la prova specificata
    ''' </summary>
    ''' <param name="qcmin">valore minimo</param>
    ''' <param name="qcmax">valore massimo</param>
    ''' <param name="imin">indice di profondita' valore minimo (se valore non minimo = -1)</param>
    ''' <param name="imax">indice di profondita' valore massimo (se valore non massimo = -1)</param>
    Friend Sub pc3_minmax_qc(ByVal ppc As Integer, _
                             ByRef qcmin As Double, ByRef qcmax As Double, _
                             ByRef imin As Integer, ByRef imax As Integer)
        qcmin = 0.0# : qcmax = 0.0#
        imin = -1 : imax = -1
        If pc2_ptnro(ppc) <= 0 Then Exit Sub
        qcmin = pc2_ptqc(ppc, 0)
        qcmax = pc2_ptqc(ppc, 0)
        imin = 0 : imax = 0
        For ii As Integer = 1 To pc2_ptnro(ppc) - 1
            If qcmin > pc2_ptqc(ppc, ii) Then
                qcmin = pc2_ptqc(ppc, ii)
                imin = ii
            End If
            If qcmax < pc2_ptqc(ppc, ii) Then
                qcmax = pc2_ptqc(ppc, ii)
                imax = ii
            End If
        Next ii
    End Sub

    ''' <summary>
    ''' Calcola i valori minimo e massimo delle qcpt per l'insieme di prove specificato
    ''' </summary>
    ''' <param name="qcmin">valore minimo</param>
    ''' <param name="qcmax">valore massimo</param>
    Friend Sub pc3_minmax_qc(ByVal ppc() As Integer, ByRef qcmin As Double, ByRef qcmax As Double)
        qcmin = 0.0# : qcmax = 0.0#
        Dim ipps_qcmin As Integer = -1
        Dim ipps_qcmax As Integer = -1
        For ii As Integer = 0 To ppc.Length - 1
            Dim qcmin_p As Double = 0.0#
            Dim ipts_qcmin_p As Integer = -1
            Dim qcmax_p As Double = 0.0#
            Dim ipts_qcmax_p As Integer = -1
            pc3_minmax_qc(ppc(ii), qcmin_p, qcmax_p, ipts_qcmin_p, ipts_qcmax_p)
            ' The ipps_qcmin < 0 test lets the first test seed the result, so the starting zeros
            ' do not win over real values. With an empty array both results stay 0.
            If ipps_qcmin < 0 OrElse qcmin_p < qcmin Then
                qcmin = qcmin_p
                ipps_qcmin = ii
            End If
            If ipps_qcmax < 0 OrElse qcmax_p > qcmax Then
                qcmax = qcmax_p
                ipps_qcmax = ii
            End If
        Next ii
    End Sub

    ''' <summary>
    ''' Calcola i valori minimo e massimo delle fspt per la prova specificata
    ''' </summary>
    ''' <param name="fsmin">valore minimo</param>
    ''' <param name="fsmax">valore massimo</param>
    ''' <param name="imin">indice di profondita' valore minimo (se valore non minimo = -1)</param>
    ''' <param name="imax">indice di profondita' valore massimo (se valore non massimo = -1)</param>
    Friend Sub pc3_minmax_fs(ByVal ppc As Integer, _
                            ByRef fsmin As Double, ByRef fsmax As Double, _
                            ByRef imin As Integer, ByRef imax As Integer)
        fsmin = 0.0# : fsmax = 0.0#
        imin = -1 : imax = -1
        If pc2_ptnro(ppc) <= 0 Then Exit Sub
        fsmin = pc2_ptfs(ppc, 0)
        fsmax = pc2_ptfs(ppc, 0)
        imin = 0 : imax = 0
        For ii As Integer = 1 To pc2_ptnro(ppc) - 1
            If fsmin > pc2_ptfs(ppc, ii) Then
                fsmin = pc2_ptfs(ppc, ii)
                imin = ii
            End If
            If fsmax < pc2_ptfs(ppc, ii) Then
                fsmax = pc2_ptfs(ppc, ii)
                imax = ii
            End If
        Next ii
    End Sub

    ''' <summary>
    ''' Calcola i valori minimo e massimo delle fspt per l'insieme di prove specificato
    ''' </summary>
    ''' <param name="fsmin">valore minimo</param>
    ''' <param name="fsmax">valore massimo</param>
    Friend Sub pc3_minmax_fs(ByVal ppc() As Integer, ByRef fsmin As Double, ByRef fsmax As Double)
        fsmin = 0.0# : fsmax = 0.0#
        Dim ipps_fsmin As Integer = -1
        Dim ipps_fsmax As Integer = -1
        For ii As Integer = 0 To ppc.Length - 1
            Dim fsmin_p As Double = 0.0#
            Dim ipts_fsmin_p As Integer = -1
            Dim fsmax_p As Double = 0.0#
            Dim ipts_fsmax_p As Integer = -1
            pc3_minmax_fs(ppc(ii), fsmin_p, fsmax_p, ipts_fsmin_p, ipts_fsmax_p)
            ' The ipps_fsmin < 0 test lets the first test seed the result, so the starting zeros
            ' do not win over real values. With an empty array both results stay 0.
            If ipps_fsmin < 0 OrElse fsmin_p < fsmin Then
                fsmin = fsmin_p
                ipps_fsmin = ii
            End If
            If ipps_fsmax < 0 OrElse fsmax_p > fsmax Then
                fsmax = fsmax_p
                ipps_fsmax = ii
            End If
        Next ii
    End Sub

    ''' <summary>
    ''' Calcola i valori di quota dei punti alle estremita' della prova specificata
    ''' </summary>
    ''' <param name="z0">valore quota punto piu' alto della prova</param>
    ''' <param name="z1">valore quota punto piu' basso della prova</param>
    Friend Sub pc3_estremi_z(ByVal ppc As Integer, ByRef z0 As Double, ByRef z1 As Double)
        If pc2_ptnro(ppc) <= 0 Then
            z0 = 0.0#
            z1 = 0.0#
        Else
            z0 = pc2_ptz(ppc, 0)
            z1 = pc2_ptz(ppc, pc2_ptnro(ppc) - 1)
        End If
    End Sub

    ''' <summary>
    ''' Funzione per la costruzione di una geoprova CPT da una prova CPT del palificate
    ''' </summary>
    ''' <param name="ppc">indice della prova cpt da considerare</param>
    ''' <returns>geoprova cpt</returns>
    Friend Function pc3_geoprova_(ByVal ppc As Integer) As OmniaIS.GeoProvaCPT
        Dim gpc = New OmniaIS.GeoProvaCPT()

        gpc.NumeroSondaggi = pc2_ptnro(ppc)
        For ii As Integer = 0 To pc2_ptnro(ppc) - 1
            gpc.Z(ii) = pc2_ptz(ppc, ii)
            gpc.Qc(ii) = pc2_ptqc(ppc, ii)
            gpc.Fs(ii) = pc2_ptfs(ppc, ii)
        Next ii

        Return gpc
    End Function

    ''' <summary>
    ''' Ritorna la lista delle prove cpt utilizzate per il calcolo del modello
    ''' </summary>
    ''' <param name="ppm">indice del modello</param>
    Friend Function pc3_lista_prove_da_pm_(ByVal ppm As Integer) As Integer()

        ' An empty array, not Nothing, comes back when the model lists no tests, so callers can
        ' loop on Length without a check.
        If pm2_ncpt(ppm) <= 0 Then
            Return New Integer() {}
        End If

        Dim lista As New List(Of Integer)(pm2_ncpt(ppm))
        For ii As Integer = 0 To pm2_ncpt(ppm) - 1
            lista.Add(pm2_icpt(ppm, ii))
        Next

        Return lista.ToArray()
    End Function

#End Region

#End Region

#Region "Chiodi"

#Region "Chiodi - 3. lista funzioni (set alto livello)"

    ''' <summary>
    ''' Restituisce il nome da visualizzare per la scheda chiodo specificata
    ''' </summary>
    Friend Function qb3_nome_scheda_(ByVal psch As Integer, ByVal indi As Boolean, _
                                     ByVal desc As Boolean) As String
        ' Numbers shown are one-based: index 0 gives "Sch. 1" or "Sch. 1 (desc)". Without indi the
        ' description alone is returned, or "Scheda n" when it is empty; with neither flag the
        ' result is empty.
        If indi Then
            If desc AndAlso Not String.IsNullOrEmpty(qb2_desc(psch)) Then _
                Return String.Format("Sch. {0} ({1})", psch + 1, qb2_desc(psch))
            Return String.Format("Sch. {0}", psch + 1)
        Else
            If desc Then
                If Not String.IsNullOrEmpty(qb2_desc(psch)) Then
                    Return qb2_desc(psch)
                Else
                    Return String.Format("Scheda {0}", psch + 1)
                End If
            Else
                Return String.Empty
            End If
        End If
    End Function

    Friend Function qb3_sigla_scheda_(ByVal ind As Integer) As String
        ' The sheet code is only the one-based number: index 0 gives "1".
        Return String.Format("{0}", ind + 1)
    End Function

    Friend Function qb3_nome_metodi_(ByVal psch As Integer) As String
        Dim sb As New System.Text.StringBuilder
        If qb2_asseg_at(psch) Then
            ' The length check puts ", " only between names; the order of the methods in the text
            ' is fixed by the order of these tests.
            If sb.Length > 0 Then sb.Append(", ")
            sb.Append(GeoPalo.QbNome(MCalPaloQb.Assegnato))
        End If
        If qb2_vesic_at(psch) Then
            If sb.Length > 0 Then sb.Append(", ")
            sb.Append(GeoPalo.QbNome(MCalPaloQb.Vesic))
        End If
        If qb2_prspt_at(psch) Then
            If sb.Length > 0 Then sb.Append(", ")
            sb.Append(GeoPalo.QbNome(MCalPaloQb.ProvaSPT))
        End If
        If qb2_prcpt_at(psch) Then
            If sb.Length > 0 Then sb.Append(", ")
            sb.Append(GeoPalo.QbNome(MCalPaloQb.ProvaCPT))
        End If
        If qb2_jalan_at(psch) Then
            If sb.Length > 0 Then sb.Append(", ")
            sb.Append(GeoPalo.QbNome(MCalPaloQb.Jalan))
        End If
        If qb2_reone_at(psch) Then
            If sb.Length > 0 Then sb.Append(", ")
            sb.Append(GeoPalo.QbNome(MCalPaloQb.Reone))
        End If
        If qb2_berez_at(psch) Then
            If sb.Length > 0 Then sb.Append(", ")
            sb.Append(GeoPalo.QbNome(MCalPaloQb.Berezantsev))
        End If
        If qb2_coesi_at(psch) Then
            If sb.Length > 0 Then sb.Append(", ")
            sb.Append(GeoPalo.QbNome(MCalPaloQb.Coesivo))
        End If
        If qb2_asgit_at(psch) Then
            If sb.Length > 0 Then sb.Append(", ")
            sb.Append(GeoPalo.QbNome(MCalPaloQb.AssegnatoIter))
        End If
        If qb2_rocci_at(psch) Then
            If sb.Length > 0 Then sb.Append(", ")
            sb.Append(GeoPalo.QbNome(MCalPaloQb.Roccia))
        End If
        If qb2_avvit_at(psch) Then
            If sb.Length > 0 Then sb.Append(", ")
            sb.Append(GeoPalo.QbNome(MCalPaloQb.Avvitato))
        End If

        If sb.Length > 0 Then Return sb.ToString()
        ' "Disattivo" is returned when no method of the sheet is active.
        Return "Disattivo"
    End Function
#End Region

#Region "Chiodi - 4. lista funzioni (set basso livello)"

    'azzera dati singola scheda 
    Friend Sub qb3_azzera_scheda(ByVal ind As Integer)
        'q. dati generali
        qb2_desc(ind) = String.Empty
        'q. dati qb assegnato
        qb2_asseg_at(ind) = False
        ' Every method is switched off and its coefficients and options go back to fixed defaults;
        ' a field added to a sheet needs a reset here as well.
        qb2_asseg_co(ind) = 0.0#
        qb2_asseg_pll(ind) = 0.0#
        qb2_asseg_sdi(ind) = 0.0# : qb2_asseg_sdt(ind) = 0.0#
        qb2_asseg_sde(ind) = 0.0# : qb2_asseg_sdm(ind) = 0.0#
        'q. dati vesic
        qb2_vesic_at(ind) = False
        qb2_vesic_co(ind) = 0.0#
        qb2_vesic_mdp(ind) = GeoPaloMetQbVesic.MetodoZcSuD.Assegna
        qb2_vesic_dp0(ind) = 0.0# : qb2_vesic_dp1(ind) = 0.0#
        qb2_vesic_mfp(ind) = GeoPaloMetQbVesic.MetodoFi.Assegna
        qb2_vesic_fp0(ind) = 0.0# : qb2_vesic_fp1(ind) = 0.0#
        'q. dati prova spt
        qb2_prspt_at(ind) = False
        qb2_prspt_co(ind) = 0.0#
        qb2_prspt_ts(ind) = GeoPaloMetQbProvaSPT.TipologiaTerreno.Incoerente
        'q. dati prova cpt
        qb2_prcpt_at(ind) = False
        qb2_prcpt_co(ind) = 0.0#
        qb2_prcpt_ts(ind) = GeoPaloMetQbProvaCPT.TipologiaTerreno.NonCoesivo
        qb2_prcpt_nd(ind) = 0.0#
        'q. dati jalan
        qb2_jalan_at(ind) = False : qb2_jalan_co(ind) = 0.0#
        'q. dati reone
        qb2_reone_at(ind) = False : qb2_reone_co(ind) = 0.0#
        'q. dati berezantsev
        qb2_berez_at(ind) = False : qb2_berez_co(ind) = 0.0#
        'q. dati coesivo
        qb2_coesi_at(ind) = False : qb2_coesi_co(ind) = 0.0#
        qb2_coesi_tnc(ind) = GeoPaloMetQbCoesivo.MetodoNc.Assegna
        qb2_coesi_nc0(ind) = 0.0# : qb2_coesi_urc(ind) = False
        'q. dati assegnato iter
        qb2_asgit_at(ind) = False
        qb2_asgit_co(ind) = 0.0#
        qb2_asgit_mqb(ind) = GeoPaloMetQbAgi.MetodoQb.Diretto
        qb2_asgit_nqn(ind) = GeoPaloMetQbAgi.MetodoNqNon.SabbiaLS1 : qb2_asgit_nqcor(ind) = False : qb2_asgit_nq0(ind) = 0.0#
        qb2_asgit_ncc(ind) = GeoPaloMetQbAgi.MetodoNcCoe.Cu : qb2_asgit_nc0(ind) = 0.0#
        qb2_asgit_mzc(ind) = GeoPaloMetQbAgi.MetodoZcSuD.Assegna : qb2_asgit_zc0(ind) = 0.0#
        'q. dati roccia
        qb2_rocci_at(ind) = False
        qb2_rocci_co(ind) = 0.0# : qb2_rocci_mpq(ind) = GeoPaloMetQbRoccia.MetodoPlQu.Assegna
        qb2_rocci_mpq0(ind) = 0.0# : qb2_rocci_mpq1(ind) = 0.0#
        'q. dati avvitato
        qb2_avvit_at(ind) = False
        qb2_avvit_co(ind) = 0.0#
        qb2_avvit_mqb(ind) = GeoPaloMetQbAvvitato.MetodoQb.Diretto
        qb2_avvit_ncqcm(ind) = 0.0# : qb2_avvit_conc0(ind) = 0.0#
    End Sub

#End Region

#End Region

End Class
