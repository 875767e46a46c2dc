' Stand-in for the maker's library (OmniaIS): the dialog of the seismic spectrum parameters of a site
' (NTC 3.2). From the nominal life and the class of use it computes VR = VN CU and the return period
' TR = -VR / ln(1 - PVR) of each limit state; the site values ag and F0 of each state are typed in by
' the user (the national hazard grid is not part of the program).
Imports System.Globalization

Namespace OmniaIS

    ''' <summary>Spectrum parameters of one limit state.</summary>
    Public Class ParSpettroSito
        Public Tr As Double
        Public Ag As Double
        Public F0 As Double = 2.5
        Public TcStar As Double = 0.3
    End Class

    Public Class EstFrmParSpeRet
        Inherits Form
        Private Shared ReadOnly s_stati As String() = {"SLO", "SLD", "SLV", "SLC"}
        Private Shared ReadOnly s_pvr As Double() = {0.81, 0.63, 0.1, 0.05}
        Private Shared ReadOnly s_cu As Double() = {1.0, 0.7, 1.0, 1.5, 2.0}
        Protected ReadOnly Dati As ParSpettroSito() = {New ParSpettroSito, New ParSpettroSito, New ParSpettroSito, New ParSpettroSito}
        Private ReadOnly m_usa As New CheckBox With {.Text = "Località", .AutoSize = True}
        Private ReadOnly m_loc As New TextBox With {.Width = 220}
        Private ReadOnly m_lat As New TextBox With {.Width = 80}
        Private ReadOnly m_lon As New TextBox With {.Width = 80}
        Private ReadOnly m_vn As New TextBox With {.Width = 80}
        Private ReadOnly m_cu As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 80}
        Private ReadOnly m_gri As New DataGridView
        Private ReadOnly m_unitaAg As String
        Private m_carica As Boolean

        ''' <summary>Nominal life in years.</summary>
        Protected m_vnAnni As Double = 50

        Protected Sub New(ByVal unitaAg As String)
            m_unitaAg = unitaAg
            Text = "Parametri spettrali del sito"
            Size = New Size(560, 420)
            StartPosition = FormStartPosition.CenterParent
            Dim tl As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 96}
            tl.Controls.AddRange(New Control() {m_usa, m_loc,
                New Label With {.Text = "Lat.", .AutoSize = True}, m_lat, New Label With {.Text = "Long.", .AutoSize = True}, m_lon,
                New Label With {.Text = "VN [anni]", .AutoSize = True}, m_vn, New Label With {.Text = "Classe d'uso", .AutoSize = True}, m_cu})
            m_cu.Items.AddRange(New Object() {"-", "I", "II", "III", "IV"})
            m_gri.Dock = DockStyle.Fill
            m_gri.AllowUserToAddRows = False : m_gri.AllowUserToDeleteRows = False
            m_gri.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            m_gri.Columns.Add("s", "Stato") : m_gri.Columns.Add("tr", "TR [anni]")
            m_gri.Columns.Add("ag", "ag [" & unitaAg & "]") : m_gri.Columns.Add("f0", "F0") : m_gri.Columns.Add("tc", "Tc* [s]")
            m_gri.Columns(0).ReadOnly = True : m_gri.Columns(1).ReadOnly = True
            Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
            Dim ann As New Button With {.Text = "Annulla", .DialogResult = DialogResult.Cancel}
            Dim pb As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
            pb.Controls.Add(ann) : pb.Controls.Add(ok)
            Controls.Add(m_gri) : Controls.Add(tl) : Controls.Add(pb)
            AcceptButton = ok : CancelButton = ann
            AddHandler m_vn.TextChanged, AddressOf Cambiato
            AddHandler m_cu.SelectedIndexChanged, AddressOf Cambiato
            AddHandler m_gri.CellValueChanged, AddressOf Gri_Cambiata
        End Sub

        Private Shared Function Num(ByVal t As String, ByVal def As Double) As Double
            Dim v As Double
            If Double.TryParse(t, NumberStyles.Float, CultureInfo.CurrentCulture, v) Then Return v
            Return def
        End Function

        Public Property SpeUsaLocalita As Boolean
        Public Property SpeLocalita As String = ""
        Public Property SpeLatitudine As Double
        Public Property SpeLongitudine As Double
        Public Property SpeClasseDUso As NorNTC14gen08.ClasseDUso = NorNTC14gen08.ClasseDUso.ClII

        ''' <summary>Return period TR = -VN CU / ln(1 - PVR) of state k (0 SLO, 1 SLD, 2 SLV, 3 SLC).</summary>
        Protected Function PeriodoRitorno(ByVal k As Integer) As Double
            Dim vr As Double = Math.Max(35.0, m_vnAnni * s_cu(Math.Max(0, Math.Min(4, CInt(SpeClasseDUso)))))
            Return -vr / Math.Log(1 - s_pvr(k))
        End Function

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)
            m_carica = True
            m_usa.Checked = SpeUsaLocalita : m_loc.Text = SpeLocalita
            m_lat.Text = SpeLatitudine.ToString("0.####") : m_lon.Text = SpeLongitudine.ToString("0.####")
            m_vn.Text = m_vnAnni.ToString("0.##")
            m_cu.SelectedIndex = Math.Max(0, Math.Min(4, CInt(SpeClasseDUso)))
            m_gri.Rows.Clear()
            For k As Integer = 0 To 3
                m_gri.Rows.Add(s_stati(k), "", Dati(k).Ag.ToString("0.####"), Dati(k).F0.ToString("0.###"), Dati(k).TcStar.ToString("0.###"))
            Next
            m_carica = False
            Ricalcola()
        End Sub

        Private Sub Cambiato(ByVal sender As Object, ByVal e As EventArgs)
            If Not m_carica Then Ricalcola()
        End Sub
        Private Sub Gri_Cambiata(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            If m_carica OrElse e.RowIndex < 0 Then Return
            Dim d As ParSpettroSito = Dati(e.RowIndex)
            Dim r As DataGridViewRow = m_gri.Rows(e.RowIndex)
            d.Ag = Num(Convert.ToString(r.Cells(2).Value), d.Ag)
            d.F0 = Num(Convert.ToString(r.Cells(3).Value), d.F0)
            d.TcStar = Num(Convert.ToString(r.Cells(4).Value), d.TcStar)
        End Sub
        Private Sub Ricalcola()
            m_vnAnni = Num(m_vn.Text, m_vnAnni)
            If m_cu.SelectedIndex >= 0 Then SpeClasseDUso = CType(m_cu.SelectedIndex, NorNTC14gen08.ClasseDUso)
            m_carica = True
            For k As Integer = 0 To 3
                Dati(k).Tr = PeriodoRitorno(k)
                If k < m_gri.Rows.Count Then m_gri.Rows(k).Cells(1).Value = Math.Round(Dati(k).Tr).ToString()
            Next
            m_carica = False
        End Sub

        Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            If DialogResult = DialogResult.OK Then
                Ricalcola()
                SpeUsaLocalita = m_usa.Checked : SpeLocalita = m_loc.Text
                SpeLatitudine = Num(m_lat.Text, SpeLatitudine) : SpeLongitudine = Num(m_lon.Text, SpeLongitudine)
            End If
            MyBase.OnFormClosing(e)
        End Sub
    End Class

    ''' <summary>NTC 2008: nominal life in years, ag as a fraction of g.</summary>
    Public Class EstFrmDolmenNTC08ParSpeRet
        Inherits EstFrmParSpeRet
        Public Sub New()
            MyBase.New("g")
        End Sub
        Public Property SpeVitaNominale As Double
            Get
                Return m_vnAnni
            End Get
            Set(ByVal v As Double)
                m_vnAnni = v
            End Set
        End Property
        Public Property SpeSLUTipo As NorNTC14gen08.TipoSLUSismico = NorNTC14gen08.TipoSLUSismico.SLV
        Public Property SpeSLETipo As NorNTC14gen08.TipoSLESismico = NorNTC14gen08.TipoSLESismico.SLD
        ''' <summary>Parameters of the chosen ultimate state (SLC if chosen, SLV otherwise).</summary>
        Public ReadOnly Property SpeSLUDati As ParSpettroSito
            Get
                Return Dati(If(SpeSLUTipo = NorNTC14gen08.TipoSLUSismico.SLC, 3, 2))
            End Get
        End Property
        ''' <summary>Parameters of the chosen serviceability state (SLO if chosen, SLD otherwise).</summary>
        Public ReadOnly Property SpeSLEDati As ParSpettroSito
            Get
                Return Dati(If(SpeSLETipo = NorNTC14gen08.TipoSLESismico.SLO, 0, 1))
            End Get
        End Property
    End Class

End Namespace
