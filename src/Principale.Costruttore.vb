Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stays True until loading and drawing in New are done, then cleared at the end.
    ''' </summary>
    Private m_DisattivaEvento As Boolean = True
    ''' <summary>
    ''' Initialised before the constructor body runs, so it holds the window state from before the
    ''' maximize below.
    ''' </summary>
    Private m_wsold As System.Windows.Forms.FormWindowState = Me.WindowState
    Private m_iuocd As Integer = -1
#Region "Form"
    Private WithEvents m_of_tte As FormTipoTerreno
    Private WithEvents m_of_str As FormStratigrafie
    Private WithEvents m_of_spt As FormProveSpt
    Private WithEvents m_of_cpt As FormProveCpt
    Private WithEvents m_of_cas As FormCasi
    Private WithEvents m_of_sqb As FormSchedeQb
    Private WithEvents m_of_sqs As FormSchedeQs
    Private WithEvents m_of_sra As FormSchedeRa
    Private WithEvents m_of_srt As FormSchedeTr
    Private WithEvents m_of_sks As FormSchedeKs
#End Region
    Public Sub New()
        ' La chiamata è richiesta da Progettazione.
        InitializeComponent()
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        ' Mono's ContextMenuStrip(IContainer) does not join components: joined here, Dispose disposes it.
        components.Add(c_cmcad)
        ' stato form
        If (g_dp.ParGlo(0).ParBoolean(2)) Then
            Me.WindowState = FormWindowState.Maximized
        End If
        ' prepara la gerarchia delle toolbar e dei menu
        c_pancol_gra.Width = c_tablat_gra.ClientSize.Width - 6
        ' Width is set before Anchor so the right anchor keeps the 6-pixel margin when the tab
        ' page resizes.
        c_pancol_gra.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        c_pancol_geo.Width = c_tablat_geo.ClientSize.Width - 6
        c_pancol_geo.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        c_pancol_car.Width = c_tablat_car.ClientSize.Width - 6
        c_pancol_car.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        ' Order matters: each toolbar is placed from the one before it, with c_tool under the menu
        ' and c_tool_dis under c_tool.
        c_tool.Location = New Drawing.Point(c_menu.Location.X, c_menu.Location.Y + c_menu.Height)
        c_tool_dis.Location = New Drawing.Point(c_tool.Location.X, c_tool.Location.Y + c_tool.Height)
        ' c_tool_inp sits on the same row as c_tool, to its right, where a command's prompt has room.
        c_tool_inp.Location = New Drawing.Point(c_tool.Location.X + c_tool.Width, c_tool.Location.Y)
        BarreInRighe(ToolStripContainer1.TopToolStripPanel)
        ' azzera stato form
        m_of_tpa = Nothing
        m_of_sez = Nothing
        m_of_tte = Nothing
        m_of_str = Nothing
        m_of_spt = Nothing
        m_of_cpt = Nothing
        m_of_cas = Nothing
        m_of_sqb = Nothing
        m_of_sqs = Nothing
        m_of_sra = Nothing
        m_of_srt = Nothing
        m_of_sks = Nothing
        ' The web view starts its browser here, on an empty page. Mono starts a browser only when it
        ' is first used, and can start none after any browser is disposed (FormTipoTerreno's, when
        ' that window closes); every dialog opened later refreshes the web view as it disables this
        ' window, which fails on a browser never started.
        c_web_det.Navigate("about:blank")
        ' richiama metodi che caricano i dati
        CtrImposta()
        CtrAggiorna(Nothing)
        CtrDisegnaCad(True)
        CtrDisegnaCadDet(True)
        ' abilita aggiornamento pagina
        m_DisattivaEvento = False
        ' scala font
        If g_dp.ParGlo(0).ParBoolean(4) Then
            ' Runs last so it also scales controls filled by the loading; 96 DPI is the Windows
            ' 100% baseline.
            OmniaIS.WGui.ScalaFontDpi(Me, 96)
        End If
    End Sub

End Class
