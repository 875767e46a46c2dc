' Lets the user choose a liquefaction calculation method, a maximum depth (z max) and two SPT/CPT
' flags, all held in g_db. The constructor snapshots the four g_db values before it loads the
' controls. CtrAggiorna rebuilds the controls from g_db and is called with m_DisattivaEvento
' raised, so the controls it sets in code do not write back into g_db. OK requires that the Idriss
' method has at least one of SPT or CPT set, or that the user confirms anyway.
Imports OmniaIS

''' <summary>
''' Each control writes to g_db as soon as it changes, so the dialog edits the live settings. Closing
''' without OK puts back the values saved at construction.
''' </summary>
Public Class DlgOpzioniLiquefazione

    ' Valori di backup
    Dim m_liq_mcal As Geo.MCalLiquefazione
    Dim m_liq_zmax As Double
    Dim m_liq_1_crr_spt As Boolean
    Dim m_liq_1_crr_cpt As Boolean

    ' Disattivazione eventi
    Dim m_DisattivaEvento As Boolean

    ''' <summary>
    ''' BackupCrea must run before CtrImposta. Loading the controls with events still enabled lets
    ''' the handlers write to g_db, and the snapshot has to hold the values as they were on entry.
    ''' </summary>
    Public Sub New()

        ' Inizializzazione componenti.
        InitializeComponent()

        ' Backup
        BackupCrea()

        ' Imposta controlli
        CtrImposta()

    End Sub

    Private Sub CtrImposta()

        ' Inizializza unità di misura
        c_liq_zmax.NumGrandezza = OmniaIS.UMisGrandezza.Lunghezza
        c_liq_zmax.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(OmniaIS.UMisConvenzioni.Tipologia.Lunghezza)
        ' The depth control takes its unit from the program's length unit and does no rounding, so
        ' NumValore carries the full value kept in g_db.
        c_liq_zmax.NumOpzioni.Arrotondamento = OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Nessuno

        CtrAggiorna()

    End Sub

    Private Sub CtrAggiorna()

        ' Any method value other than Youd or Idriss, including Assente, checks option 0.
        Select Case g_db.vv2_liq_mcal
            Case Geo.MCalLiquefazione.Youd
                c_liq_mcal_1.Checked = True

            Case Geo.MCalLiquefazione.Idriss
                c_liq_mcal_2.Checked = True

            Case Else
                c_liq_mcal_0.Checked = True
        End Select

        ' The SPT/CPT boxes are enabled only when Idriss is checked. Their checked state is loaded
        ' from g_db for every method, so the flags are kept while another method is selected.
        c_liq_mcal_2_spt.Enabled = c_liq_mcal_2.Checked
        c_liq_mcal_2_cpt.Enabled = c_liq_mcal_2.Checked

        ' Setting these in code would raise their handlers; callers wrap CtrAggiorna in
        ' m_DisattivaEvento so g_db is not touched again.
        c_liq_mcal_2_spt.Checked = g_db.vv2_liq_1_crr_spt
        c_liq_mcal_2_cpt.Checked = g_db.vv2_liq_1_crr_cpt

        ' Z max
        c_liq_zmax.NumValore = g_db.vv2_liq_zmax

    End Sub

    Private Sub BackupCrea()
        m_liq_mcal = g_db.vv2_liq_mcal
        m_liq_zmax = g_db.vv2_liq_zmax
        m_liq_1_crr_spt = g_db.vv2_liq_1_crr_spt
        m_liq_1_crr_cpt = g_db.vv2_liq_1_crr_cpt
    End Sub

    Private Sub BackupRipristina()
        g_db.vv2_liq_mcal = m_liq_mcal
        g_db.vv2_liq_zmax = m_liq_zmax
        g_db.vv2_liq_1_crr_spt = m_liq_1_crr_spt
        g_db.vv2_liq_1_crr_cpt = m_liq_1_crr_cpt
    End Sub

    Private Sub c_liq_mcal_0_CheckedChanged(sender As Object, e As EventArgs) Handles c_liq_mcal_0.CheckedChanged

        ' Gestione eventi
        If m_DisattivaEvento Then Return

        ' Imposta
        If c_liq_mcal_0.Checked Then
            g_db.vv2_liq_mcal = Geo.MCalLiquefazione.Assente
            m_DisattivaEvento = True
            CtrAggiorna()
            m_DisattivaEvento = False
        End If

    End Sub

    Private Sub c_liq_mcal_1_CheckedChanged(sender As Object, e As EventArgs) Handles c_liq_mcal_1.CheckedChanged

        ' Gestione eventi
        If m_DisattivaEvento Then Return

        ' Imposta
        If c_liq_mcal_1.Checked Then
            g_db.vv2_liq_mcal = Geo.MCalLiquefazione.Youd
            m_DisattivaEvento = True
            CtrAggiorna()
            m_DisattivaEvento = False
        End If

    End Sub

    Private Sub c_liq_mcal_2_CheckedChanged(sender As Object, e As EventArgs) Handles c_liq_mcal_2.CheckedChanged

        ' Gestione eventi
        If m_DisattivaEvento Then Return

        ' Imposta
        If c_liq_mcal_2.Checked Then
            g_db.vv2_liq_mcal = Geo.MCalLiquefazione.Idriss
            m_DisattivaEvento = True
            CtrAggiorna()
            m_DisattivaEvento = False
        End If

    End Sub

    Private Sub c_liq_mcal_2_spt_CheckedChanged(sender As Object, e As EventArgs) Handles c_liq_mcal_2_spt.CheckedChanged

        ' Gestione eventi
        If m_DisattivaEvento Then Return

        ' The flag is stored even while the box is disabled, but a disabled box cannot be changed
        ' by the user.
        g_db.vv2_liq_1_crr_spt = c_liq_mcal_2_spt.Checked

    End Sub

    Private Sub c_liq_mcal_2_cpt_CheckedChanged(sender As Object, e As EventArgs) Handles c_liq_mcal_2_cpt.CheckedChanged

        ' Gestione eventi
        If m_DisattivaEvento Then Return

        g_db.vv2_liq_1_crr_cpt = c_liq_mcal_2_cpt.Checked

    End Sub

    Private Sub c_liq_zmax_ISNumTextChanging(sender As Object, e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_liq_zmax.ISNumTextChanging

        ' Gestione eventi
        If m_DisattivaEvento Then Return

        ' Aggiorna
        If e.ValoreNuovo <= 0 Then
            e.ConsentiModifica = False
        Else
            e.ConsentiModifica = True
        End If

    End Sub

    Private Sub c_liq_zmax_ISNumTextChanged(sender As Object, e As EventArgs) Handles c_liq_zmax.ISNumTextChanged

        ' Gestione eventi
        If m_DisattivaEvento Then Return

        ' Aggiorna
        g_db.vv2_liq_zmax = c_liq_zmax.NumValore

    End Sub

    Private Sub c_bt_ok_Click(sender As Object, e As EventArgs) Handles c_bt_ok.Click

        ' -------------------------------------------------------------------
        ' Controlli
        ' -------------------------------------------------------------------

        ' Se è stato scelto di utilizzare il metodo di Idriss e Boulanger
        ' occorre selezionare la SPT o la CPT.
        If g_db.vv2_liq_mcal = Geo.MCalLiquefazione.Idriss Then

            ' If Idriss is selected with both flags False, the user is asked. Answering Yes closes
            ' with OK anyway; answering No returns with the dialog still open and g_db unchanged.
            If g_db.vv2_liq_1_crr_spt = False AndAlso
               g_db.vv2_liq_1_crr_cpt = False Then

                Dim Msg As String
                Dim Resp As DialogResult

                Msg = "Attenzione: per il metodo di Idriss e Boulanger occorre attivare"
                Msg &= Environment.NewLine
                Msg &= "almeno una scelta tra prove SPT o CPT, o la verifica non può essere eseguita!"
                Msg &= Environment.NewLine
                Msg &= "Continuare?"
                Resp = MessageBox.Show(Msg, g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

                If Resp = Windows.Forms.DialogResult.No Then
                    ' DialogResult is not set, so the form stays open for the user to tick SPT or
                    ' CPT.
                    Exit Sub
                End If

            End If

        End If

        ' OK
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub c_bt_canc_Click(sender As System.Object, e As System.EventArgs) Handles c_bt_canc.Click

        ' Ripristina backup
        BackupRipristina()

        ' Annulla
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub DlgOpzioniLiquefazione_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Ripristina backup se non confermato
        If Me.DialogResult <> System.Windows.Forms.DialogResult.OK Then
            BackupRipristina()
        End If

    End Sub


End Class
