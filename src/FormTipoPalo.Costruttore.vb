Imports System.Math
Imports System.Drawing.Imaging
Imports OmniaIS

Partial Public Class FormTipoPalo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True from the start so it covers construction; it is cleared only after CtrImposta has set
    ''' up the controls, and set again around each OFAggiorna refresh.
    ''' </summary>
    Private m_DisattivaEvento As Boolean = True
    ''' <summary>
    ''' Field initializers run before New, so this holds the window state from before the optional
    ''' maximizing.
    ''' </summary>
    Private m_wsold As FormWindowState = Me.WindowState ' stato precedente della finestra


    Public Sub New()
        ' chiama le inizializzazioni necessarie per il Designer.
        InitializeComponent()
        ' Mono's ContextMenuStrip(IContainer) does not join components: joined here, Dispose disposes it.
        components.Add(c_cmcad)
        ' Se richiesto lo mette Full Screen
        If g_dp.ParGlo(0).ParBoolean(3) Then
            Me.WindowState = FormWindowState.Maximized
        End If
        ' mette i tool sotto il menu
        c_tool.Location = New Point(c_menu.Location.X, c_menu.Location.Y + c_menu.Height)
        ' Relies on c_tool already being moved below the menu; swapping these two lines would
        ' place c_tool_inp beside c_tool's old position.
        c_tool_inp.Location = New Point(c_tool.Location.X + c_tool.Size.Width, c_tool.Location.Y)
        BarreInRighe(ToolStripContainer1.TopToolStripPanel)
        Me.m_tpa = Module1.TipoPalo.PaloCircolareCA
        Me.m_ipa = 0
        Me.CtrImposta()
        Me.m_DisattivaEvento = False
        If g_dp.ParGlo(0).ParBoolean(4) Then
            WGui.ScalaFontDpi(Me, 96)
        End If
    End Sub

    Friend Property FormPrincipale() As Principale
        Get
            Return m_prc
        End Get
        Set(ByVal Value As Principale)
            m_prc = Value
        End Set
    End Property
    '
    Friend Sub OFAggiorna()
        Me.m_DisattivaEvento = True
        Me.CtrAggiornaLista()
        Me.CtrSelezionaTipo()
        Me.CtrAggiorna()
        Me.CtrDisegnaCad(True)
        Me.c_lsttpa.Invalidate()
        Me.m_DisattivaEvento = False
    End Sub


End Class
