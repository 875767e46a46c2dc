' Stand-in for the maker's library (OmniaIS): CtrTipoTerreno, the choice of a soil's classification:
' its general kind (Geo.TipoTerreno), the subgroup of a soil (GeoClasseTerreno) and the strength and
' continuity classes of a rock (GeoClasseRoccia). Each choice made by the user raises ISDatoCambiato.
Imports System.Reflection

Namespace OmniaIS

    Public Class CtrTipoTerreno
        Inherits UserControl

        Public Event ISDatoCambiato(ByVal sender As Object, ByVal e As EventArgs)

        Private ReadOnly m_tipo As New ComboBox()
        Private ReadOnly m_sottogruppo As New ComboBox()
        Private ReadOnly m_resistenza As New ComboBox()
        Private ReadOnly m_continuita As New ComboBox()
        Private m_classeTerreno As GeoClasseTerreno
        Private m_classeRoccia As GeoClasseRoccia
        Private m_interno As Boolean

        Public Sub New()
            Dim y As Integer = 3
            Aggiungi("Tipo:", m_tipo, GetType(Geo.TipoTerreno), y)
            Aggiungi("Terreno:", m_sottogruppo, GetType(GeoClasseTerreno.SUSottoGruppo), y)
            Aggiungi("Roccia, resistenza:", m_resistenza, GetType(GeoClasseRoccia.CRClasseResistenza), y)
            Aggiungi("Roccia, continuità:", m_continuita, GetType(GeoClasseRoccia.CRClasseContinuita), y)
            Size = New Size(360, y + 3)
        End Sub

        Private Sub Aggiungi(ByVal titolo As String, ByVal cb As ComboBox, ByVal tipoEnum As Type, ByRef y As Integer)
            Dim l As New Label() With {.Text = titolo, .AutoSize = True, .Location = New Point(3, y + 4)}
            cb.DropDownStyle = ComboBoxStyle.DropDownList
            cb.Location = New Point(120, y)
            cb.Width = 230
            cb.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
            ' One item a value, shown by the first name declared for it (an enum's other names are aliases).
            For Each v As Object In [Enum].GetValues(tipoEnum)
                If Not cb.Items.Contains(v) Then cb.Items.Add(v)
            Next
            cb.FormattingEnabled = True
            AddHandler cb.Format, Sub(s, e) e.Value = tipoEnum.GetFields(BindingFlags.Public Or BindingFlags.Static).First(Function(f) f.GetValue(Nothing).Equals(e.ListItem)).Name
            Controls.Add(l)
            Controls.Add(cb)
            AddHandler cb.SelectedIndexChanged, AddressOf Scelta_Cambiata
            y += 27
        End Sub

        Private Sub Seleziona(ByVal cb As ComboBox, ByVal v As Object)
            m_interno = True
            Try
                cb.SelectedIndex = -1
                For i As Integer = 0 To cb.Items.Count - 1
                    If Object.Equals(cb.Items(i), v) Then cb.SelectedIndex = i : Exit For
                Next
            Finally
                m_interno = False
            End Try
        End Sub

        Private Shared Function Valore(ByVal o As Object, ByVal nome As String) As Object
            If o Is Nothing Then Return Nothing
            Dim p As PropertyInfo = o.GetType().GetProperty(nome)
            If p IsNot Nothing Then Return p.GetValue(o, Nothing)
            Dim f As FieldInfo = o.GetType().GetField(nome)
            If f IsNot Nothing Then Return f.GetValue(o)
            Return Nothing
        End Function

        Public Property TerTipo As Geo.TipoTerreno
            Get
                If m_tipo.SelectedItem Is Nothing Then Return Nothing
                Return CType(m_tipo.SelectedItem, Geo.TipoTerreno)
            End Get
            Set(ByVal value As Geo.TipoTerreno)
                Seleziona(m_tipo, value)
            End Set
        End Property

        Public Property TerClasseTerreno As GeoClasseTerreno
            Get
                Return m_classeTerreno
            End Get
            Set(ByVal value As GeoClasseTerreno)
                m_classeTerreno = value
                Seleziona(m_sottogruppo, Valore(value, "Sottogruppo"))
            End Set
        End Property

        Public Property TerClasseRoccia As GeoClasseRoccia
            Get
                Return m_classeRoccia
            End Get
            Set(ByVal value As GeoClasseRoccia)
                m_classeRoccia = value
                Seleziona(m_resistenza, Valore(value, "ClasseResistenza"))
                Seleziona(m_continuita, Valore(value, "ClasseContinuita"))
            End Set
        End Property

        ''' <summary>A choice of the user: the classification objects are made anew from the lists.</summary>
        Private Sub Scelta_Cambiata(ByVal sender As Object, ByVal e As EventArgs)
            If m_interno Then Return
            Try
                If sender Is m_sottogruppo AndAlso m_sottogruppo.SelectedItem IsNot Nothing Then
                    m_classeTerreno = CType(Activator.CreateInstance(GetType(GeoClasseTerreno), m_sottogruppo.SelectedItem), GeoClasseTerreno)
                ElseIf (sender Is m_resistenza OrElse sender Is m_continuita) AndAlso m_resistenza.SelectedItem IsNot Nothing AndAlso m_continuita.SelectedItem IsNot Nothing Then
                    m_classeRoccia = CType(Activator.CreateInstance(GetType(GeoClasseRoccia), m_resistenza.SelectedItem, m_continuita.SelectedItem), GeoClasseRoccia)
                End If
            Catch ex As MissingMethodException
                Return
            End Try
            RaiseEvent ISDatoCambiato(Me, EventArgs.Empty)
        End Sub
    End Class

End Namespace
