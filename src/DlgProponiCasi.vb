''' <summary>
''' Dialog that adds predefined load cases to the shared case lists in g_db. The constructor calls
''' CtrImposta to set the spinner ranges and default check states. OK runs CreaCasi, which can clear
''' the existing cases and then append one case per checked category in a fixed order: SLU STR, SLU
''' GEO, seismic SLU STR, seismic SLU GEO, SLE rara, SLE frequente, SLE quasi permanente. Each
''' case's type, seismic flag and name are written into the parallel cc2_ arrays at the last index.
''' Cancel closes without touching g_db.
''' </summary>
Public Class DlgProponiCasi

    Public Sub New()
        ' Chiamata richiesta da Progettazione Window Form.
        InitializeComponent()

        ' Aggiungere qualsiasi inizializzazione successiva alla chiamata.
        Call CtrImposta()
    End Sub

    ''' <summary>
    ''' Defaults come partly from project data. SLU GEO starts checked only under Approccio1. The
    ''' SLE rara and frequente boxes start checked only when at least one circular
    ''' reinforced-concrete pile type is in use.
    ''' </summary>
    Private Sub CtrImposta()
        ' All five spinners get the range 1 to 128, so with these bounds the Value > 0 checks in
        ' CreaCasi always pass.
        c_ns_slustr.Minimum = 1
        c_ns_slustr.Maximum = 128

        c_ns_slugeo.Minimum = 1
        c_ns_slugeo.Maximum = 128

        c_ns_slerara.Minimum = 1
        c_ns_slerara.Maximum = 128

        c_ns_slefreq.Minimum = 1
        c_ns_slefreq.Maximum = 128

        c_ns_sleqper.Minimum = 1
        c_ns_sleqper.Maximum = 128
        '
        c_cb_slustr.Checked = True

        ' Any approach other than Approccio1 leaves SLU GEO unchecked by default, though the user
        ' can still tick it.
        If g_db.no2_n08_appr = ApproccioNTC08.Approccio1 Then
            c_cb_slugeo.Checked = True
        Else
            c_cb_slugeo.Checked = False
        End If


        c_cb_slu_sismici.Checked = True

        ' The count is read per pile type. Zero or less unchecks both the rara and frequente
        ' cases.
        If g_db.pm3_numero_tipopalo_utilizzati_(TipoPalo.PaloCircolareCA) > 0 Then
            c_cb_slerara.Checked = True
            c_cb_slefreq.Checked = True
        Else
            c_cb_slerara.Checked = False
            c_cb_slefreq.Checked = False
        End If

        c_cb_sleqper.Checked = True

        ' Checked by default, so OK wipes the existing cases before adding new ones.
        c_cb_elicas.Checked = True
    End Sub

    ''' <summary>
    ''' Fills the g_db case arrays from the dialog state. Every category follows the same steps:
    ''' call db3_aggiungi_caso with the spinner value, stop on error, then label the newest entry at
    ''' index cc2_nro - 1. Cases added before an error stay in g_db, because there is no rollback.
    ''' </summary>
    Private Sub CreaCasi()
        If c_cb_elicas.Checked Then
            ' Clearing first makes the new cases start from an empty list. Without it they are
            ' appended after the cases already present.
            g_db.db3_svuota_casi()
        End If

        Dim lRet As Int32

        ' S L U   S T R
        If c_cb_slustr.Checked Then

            If c_ns_slustr.Value > 0 Then
                ' A return of 1 means the case limit is reached and 2 means the sestetti limit is
                ' reached. Any other value is treated as success.
                lRet = g_db.db3_aggiungi_caso(c_ns_slustr.Value)

                If lRet = 1 Then
                    MessageBox.Show("Raggiunto il numero massimo di casi.", _
                                    g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Exit Sub skips every remaining category, so a limit hit here also prevents
                    ' the GEO, seismic and SLE cases.
                    Exit Sub

                ElseIf lRet = 2 Then
                    MessageBox.Show("Raggiunto il numero massimo di sestetti.", _
                                    g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                ' The three writes assume db3_aggiungi_caso has just advanced cc2_nro, so cc2_nro
                ' - 1 is the new case. For example, with cc2_nro = 3 after the call, index 2 gets
                ' the type, sism = False and the name "Caso 3".
                g_db.cc2_tipo(g_db.cc2_nro - 1) = TipoCaso.SLU
                g_db.cc2_sism(g_db.cc2_nro - 1) = False
                g_db.cc2_nome(g_db.cc2_nro - 1) = String.Format("Caso {0}", g_db.cc2_nro)

            End If
        End If

        ' S L U   G E O 
        If c_cb_slugeo.Checked Then

            If c_ns_slugeo.Value > 0 Then
                lRet = g_db.db3_aggiungi_caso(c_ns_slugeo.Value)

                If lRet = 1 Then
                    MessageBox.Show("Raggiunto il numero massimo di casi.", _
                                    g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub

                ElseIf lRet = 2 Then
                    MessageBox.Show("Raggiunto il numero massimo di sestetti.", _
                                    g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                ' Same labelling as STR, but with type SLU_GEO and a non-seismic flag.
                g_db.cc2_tipo(g_db.cc2_nro - 1) = TipoCaso.SLU_GEO
                g_db.cc2_sism(g_db.cc2_nro - 1) = False
                g_db.cc2_nome(g_db.cc2_nro - 1) = String.Format("Caso {0}", g_db.cc2_nro)

            End If
        End If

        ' S L U    S I S M I C I 
        If c_cb_slu_sismici.Checked Then

            ' S L U   S T R
            If c_cb_slustr.Checked Then

                If c_ns_slustr.Value > 0 Then
                    lRet = g_db.db3_aggiungi_caso(c_ns_slustr.Value)

                    If lRet = 1 Then
                        MessageBox.Show("Raggiunto il numero massimo di casi.", _
                                        g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub

                    ElseIf lRet = 2 Then
                        MessageBox.Show("Raggiunto il numero massimo di sestetti.", _
                                        g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                    g_db.cc2_tipo(g_db.cc2_nro - 1) = TipoCaso.SLU
                    ' Seismic copies differ from the earlier SLU cases only in this flag being
                    ' True.
                    g_db.cc2_sism(g_db.cc2_nro - 1) = True
                    g_db.cc2_nome(g_db.cc2_nro - 1) = String.Format("Caso {0}", g_db.cc2_nro)

                End If
            End If

            ' S L U   G E O 
            If c_cb_slugeo.Checked Then

                If c_ns_slugeo.Value > 0 Then
                    lRet = g_db.db3_aggiungi_caso(c_ns_slugeo.Value)

                    If lRet = 1 Then
                        MessageBox.Show("Raggiunto il numero massimo di casi.", _
                                        g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub

                    ElseIf lRet = 2 Then
                        MessageBox.Show("Raggiunto il numero massimo di sestetti.", _
                                        g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                    g_db.cc2_tipo(g_db.cc2_nro - 1) = TipoCaso.SLU_GEO
                    ' Seismic GEO case: type SLU_GEO with the seismic flag set to True.
                    g_db.cc2_sism(g_db.cc2_nro - 1) = True
                    g_db.cc2_nome(g_db.cc2_nro - 1) = String.Format("Caso {0}", g_db.cc2_nro)

                End If
            End If
        End If

        ' S L E   R A R A 
        If c_cb_slerara.Checked Then

            If c_ns_slerara.Value > 0 Then
                lRet = g_db.db3_aggiungi_caso(c_ns_slerara.Value)

                If lRet = 1 Then
                    MessageBox.Show("Raggiunto il numero massimo di casi.", _
                                    g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub

                ElseIf lRet = 2 Then
                    MessageBox.Show("Raggiunto il numero massimo di sestetti.", _
                                    g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                ' The SLE combinations (rara, frequente, quasi permanente) are always stored as
                ' non-seismic.
                g_db.cc2_tipo(g_db.cc2_nro - 1) = TipoCaso.Rara
                g_db.cc2_sism(g_db.cc2_nro - 1) = False
                g_db.cc2_nome(g_db.cc2_nro - 1) = String.Format("Caso {0}", g_db.cc2_nro)

            End If
        End If
        ' S L E   F R E Q
        If c_cb_slefreq.Checked Then

            If c_ns_slefreq.Value > 0 Then
                lRet = g_db.db3_aggiungi_caso(c_ns_slefreq.Value)

                If lRet = 1 Then
                    MessageBox.Show("Raggiunto il numero massimo di casi.", _
                                    g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub

                ElseIf lRet = 2 Then
                    MessageBox.Show("Raggiunto il numero massimo di sestetti.", _
                                    g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                ' Frequente case: same pattern as rara, with type Frequente and the seismic flag
                ' False.
                g_db.cc2_tipo(g_db.cc2_nro - 1) = TipoCaso.Frequente
                g_db.cc2_sism(g_db.cc2_nro - 1) = False
                g_db.cc2_nome(g_db.cc2_nro - 1) = String.Format("Caso {0}", g_db.cc2_nro)

            End If
        End If
        ' S L E   Q U A S I   P E R M
        If c_cb_sleqper.Checked Then

            If c_ns_sleqper.Value > 0 Then
                lRet = g_db.db3_aggiungi_caso(c_ns_sleqper.Value)

                If lRet = 1 Then
                    MessageBox.Show("Raggiunto il numero massimo di casi.", _
                                    g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub

                ElseIf lRet = 2 Then
                    MessageBox.Show("Raggiunto il numero massimo di sestetti.", _
                                    g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                ' Last category in the sequence, written with the Quasi_Permamente enum member as
                ' it is named.
                g_db.cc2_tipo(g_db.cc2_nro - 1) = TipoCaso.Quasi_Permamente
                g_db.cc2_sism(g_db.cc2_nro - 1) = False
                g_db.cc2_nome(g_db.cc2_nro - 1) = String.Format("Caso {0}", g_db.cc2_nro)

            End If
        End If
    End Sub

    Private Sub c_bt_ok_Click(sender As System.Object, e As System.EventArgs) Handles c_bt_ok.Click
        ' CreaCasi returns normally even after showing a limit message. The dialog therefore still
        ' reports OK, and whatever cases were added before the stop remain in g_db.
        Call CreaCasi()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub c_bt_canc_Click(sender As System.Object, e As System.EventArgs) Handles c_bt_canc.Click
        ' Cancel leaves g_db unchanged, because CreaCasi is only called from the OK handler.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
