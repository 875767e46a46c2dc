' Stand-in for the maker's library (OmniaIS): the editors of the calculation sheets (Qb base, Qs shaft,
' Ra tension, Tr transverse, Ks subgrade). Each shows the methods of its set (GeoPaloInsMet*): a tick
' for "active", the coefficient and, in a property grid, the method's own data; every change is
' written into the set and announced by ISDatoCambiato. "Visualizza", and every change, runs the
' geotechnical calculation of the pile given to the editor with this set only and shows the result.
Imports System.Globalization
Imports System.Reflection

Namespace OmniaIS

    ''' <summary>The editor shared by the five sheet controls.</summary>
    Public Class CtrPaloScheda
        Inherits UserControl

        Public Event ISDatoCambiato(ByVal sender As Object, ByVal e As EventArgs)

        Private ReadOnly m_lista As New CheckedListBox()
        Private ReadOnly m_coef As New TextBox()
        Private ReadOnly m_lblCoef As New Label()
        Private ReadOnly m_dati As New PropertyGrid()
        Private ReadOnly m_risultato As New Label()
        Private ReadOnly m_nomi As New List(Of String)()
        Private ReadOnly m_posizione As Integer
        Private ReadOnly m_campiRisultato As String()
        Private m_metodi As Object
        Private m_interno As Boolean
        Private m_selezionato As [Enum]
        ' A set that keeps one active method (MetAttivo, an enum) instead of a tick for each: the
        ' enum's type; the items are its non-zero values and ticking one makes it the active method.
        Private m_unico As Type
        Friend DatiPalo As GeoDatiPalo
        Friend OpzioniCalcolo As GeoPalo.OpzCalcolo
        Friend IndiceStrato As Integer

        ''' <param name="posizione">Place of this kind of set among the sets of GeoPalo.CalcolaPortate (Qb 1, Qs 2, Ra 3, Ks 4, Tr 5).</param>
        ''' <param name="campiRisultato">Results of the pile's Portate shown after the calculation.</param>
        Friend Sub New(ByVal metodi As Object, ByVal posizione As Integer, ByVal campiRisultato As String())
            m_metodi = metodi
            m_posizione = posizione
            m_campiRisultato = campiRisultato
            Dim sx As New Panel() With {.Dock = DockStyle.Left, .Width = 230}
            m_lista.Dock = DockStyle.Fill
            m_lista.CheckOnClick = True
            m_lista.IntegralHeight = False
            sx.Controls.Add(m_lista)
            Dim barra As New Panel() With {.Dock = DockStyle.Top, .Height = 26}
            m_lblCoef.Text = "Coefficiente:"
            m_lblCoef.AutoSize = True
            m_lblCoef.Location = New Point(4, 6)
            m_coef.Location = New Point(90, 3)
            m_coef.Width = 80
            m_coef.TextAlign = HorizontalAlignment.Right
            barra.Controls.Add(m_lblCoef)
            barra.Controls.Add(m_coef)
            m_risultato.Dock = DockStyle.Bottom
            m_risultato.Height = 40
            m_risultato.BorderStyle = BorderStyle.Fixed3D
            m_dati.Dock = DockStyle.Fill
            m_dati.ToolbarVisible = False
            m_dati.HelpVisible = False
            Controls.Add(m_dati)
            Controls.Add(barra)
            Controls.Add(m_risultato)
            Controls.Add(sx)
            Size = New Size(600, 400)
            AddHandler m_lista.ItemCheck, AddressOf Lista_ItemCheck
            AddHandler m_lista.SelectedIndexChanged, AddressOf Lista_SelectedIndexChanged
            AddHandler m_coef.TextChanged, AddressOf Coef_TextChanged
            AddHandler m_dati.PropertyValueChanged, AddressOf Dati_PropertyValueChanged
            CercaMetodi()
            Aggiorna()
        End Sub

        Friend ReadOnly Property Metodi As Object
            Get
                Return m_metodi
            End Get
        End Property

        ''' <summary>Method shown first (its name is matched with the methods of the set).</summary>
        Friend Property MetodoSelezionato As [Enum]
            Get
                Return m_selezionato
            End Get
            Set(ByVal value As [Enum])
                m_selezionato = value
                If value Is Nothing Then Return
                Dim n As String = value.ToString().ToLowerInvariant()
                For i As Integer = 0 To m_nomi.Count - 1
                    Dim m As String = m_nomi(i).ToLowerInvariant()
                    If m.StartsWith(n) OrElse n.StartsWith(m) OrElse (n.Length >= 4 AndAlso m.StartsWith(n.Substring(0, 4))) Then
                        m_lista.SelectedIndex = i
                        Return
                    End If
                Next
            End Set
        End Property

        ' ---- members of the set, found by name: Met<Name>Attivo, Met<Name>Coef, Met<Name>Dati ----

        Private Shared Function Membro(ByVal o As Object, ByVal nome As String) As MemberInfo
            If o Is Nothing Then Return Nothing
            Dim t As Type = o.GetType()
            Dim p As PropertyInfo = t.GetProperty(nome, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
            If p IsNot Nothing Then Return p
            Return t.GetField(nome, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
        End Function

        ''' <summary>Value of a member; for a per-layer member (indexed or array), its item at indice.</summary>
        Private Shared Function Leggi(ByVal o As Object, ByVal nome As String, Optional ByVal indice As Integer = -1) As Object
            Dim m As MemberInfo = Membro(o, nome)
            Dim v As Object = Nothing
            If TypeOf m Is PropertyInfo Then
                Dim p As PropertyInfo = DirectCast(m, PropertyInfo)
                If p.GetIndexParameters().Length = 1 Then
                    If indice < 0 Then Return Nothing
                    Return p.GetValue(o, New Object() {indice})
                End If
                v = p.GetValue(o, Nothing)
            ElseIf TypeOf m Is FieldInfo Then
                v = DirectCast(m, FieldInfo).GetValue(o)
            End If
            If TypeOf v Is Array AndAlso indice >= 0 Then
                Dim a As Array = DirectCast(v, Array)
                Return If(indice < a.Length, a.GetValue(indice), Nothing)
            End If
            Return v
        End Function

        Private Shared Sub Scrivi(ByVal o As Object, ByVal nome As String, ByVal v As Object)
            Dim m As MemberInfo = Membro(o, nome)
            If TypeOf m Is PropertyInfo AndAlso DirectCast(m, PropertyInfo).CanWrite Then
                Dim p As PropertyInfo = DirectCast(m, PropertyInfo)
                p.SetValue(o, Convert.ChangeType(v, p.PropertyType, CultureInfo.InvariantCulture), Nothing)
            ElseIf TypeOf m Is FieldInfo Then
                Dim f As FieldInfo = DirectCast(m, FieldInfo)
                f.SetValue(o, Convert.ChangeType(v, f.FieldType, CultureInfo.InvariantCulture))
            End If
        End Sub

        Private Sub CercaMetodi()
            m_nomi.Clear()
            If m_metodi Is Nothing Then Return
            Dim membri As New List(Of MemberInfo)()
            membri.AddRange(m_metodi.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance))
            membri.AddRange(m_metodi.GetType().GetFields(BindingFlags.Public Or BindingFlags.Instance))
            For Each m As MemberInfo In membri
                Dim t As Type = If(TypeOf m Is PropertyInfo, DirectCast(m, PropertyInfo).PropertyType, DirectCast(m, FieldInfo).FieldType)
                If t Is GetType(Boolean) AndAlso m.Name.StartsWith("Met") AndAlso m.Name.EndsWith("Attivo") AndAlso m.Name.Length > 9 Then
                    m_nomi.Add(m.Name.Substring(3, m.Name.Length - 9))
                ElseIf t.IsEnum AndAlso m.Name = "MetAttivo" Then
                    m_unico = t
                End If
            Next
            If m_nomi.Count > 0 OrElse m_unico Is Nothing Then
                m_unico = Nothing
                Return
            End If
            For Each v As Object In [Enum].GetValues(m_unico)
                If Convert.ToInt64(v) <> 0 Then m_nomi.Add([Enum].GetName(m_unico, v))
            Next
        End Sub

        ''' <summary>Whether method n is active (its tick, or in a one-method set whether it is the active one).</summary>
        Private Function Attivo(ByVal n As String) As Boolean
            If m_unico Is Nothing Then Return CBool(If(Leggi(m_metodi, "Met" & n & "Attivo"), False))
            Return [Enum].GetName(m_unico, Leggi(m_metodi, "MetAttivo")) = n
        End Function

        ''' <summary>Method n as the set's members spell it (in a one-method set ALL_meyerhof_adams gives MeyerhofAdams).</summary>
        Private Function NomeMembro(ByVal n As String) As String
            If m_unico Is Nothing Then Return n
            Dim k As String = n.Replace("ALL_", "").Replace("_", "").ToLowerInvariant()
            For Each m As MemberInfo In m_metodi.GetType().GetMembers(BindingFlags.Public Or BindingFlags.Instance)
                If m.Name.StartsWith("Met") AndAlso m.Name.EndsWith("Dati") AndAlso m.Name.Length > 7 Then
                    Dim d As String = m.Name.Substring(3, m.Name.Length - 7)
                    If k.StartsWith(d.ToLowerInvariant()) Then Return d
                End If
            Next
            Return n
        End Function

        ''' <summary>Shows the set's current content and, if asked, the result of the calculation.</summary>
        Friend Sub Aggiorna(ByVal ricalcola As Boolean)
            Aggiorna()
            If ricalcola Then VisualizzaResistenza()
        End Sub

        ''' <summary>Shows the set's current content.</summary>
        Friend Sub Aggiorna()
            m_interno = True
            Try
                Dim sel As Integer = m_lista.SelectedIndex
                m_lista.Items.Clear()
                For Each n As String In m_nomi
                    m_lista.Items.Add(n, Attivo(n))
                Next
                If m_nomi.Count > 0 Then m_lista.SelectedIndex = Math.Max(0, Math.Min(sel, m_nomi.Count - 1))
                MostraMetodo()
            Finally
                m_interno = False
            End Try
        End Sub

        Private Sub MostraMetodo()
            Dim i As Integer = m_lista.SelectedIndex
            Dim was As Boolean = m_interno
            m_interno = True
            Try
                If i < 0 Then
                    m_coef.Text = String.Empty
                    m_dati.SelectedObject = Nothing
                    Return
                End If
                Dim c As Object = Leggi(m_metodi, "Met" & NomeMembro(m_nomi(i)) & "Coef")
                m_coef.Enabled = c IsNot Nothing
                m_coef.Text = If(c Is Nothing, String.Empty, Convert.ToDouble(c).ToString(CultureInfo.CurrentCulture))
                ' The method's data are public fields, which a PropertyGrid does not list by itself.
                Dim d As Object = Leggi(m_metodi, "Met" & NomeMembro(m_nomi(i)) & "Dati")
                m_dati.SelectedObject = If(d Is Nothing, Nothing, New VistaCampi(d, AddressOf Cambiato))
            Finally
                m_interno = was
            End Try
        End Sub

        ''' <summary>Announces a change of the set and shows the result of the changed set.</summary>
        Private Sub Cambiato()
            RaiseEvent ISDatoCambiato(Me, EventArgs.Empty)
            VisualizzaResistenza()
        End Sub

        Private Sub Lista_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
            MostraMetodo()
        End Sub

        Private Sub Lista_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs)
            If m_interno OrElse e.Index < 0 OrElse e.Index >= m_nomi.Count Then Return
            If m_unico Is Nothing Then
                Scrivi(m_metodi, "Met" & m_nomi(e.Index) & "Attivo", e.NewValue = CheckState.Checked)
            Else
                ' One active method: ticking one unticks the others; unticking it leaves none.
                Dim v As Object = If(e.NewValue = CheckState.Checked, [Enum].Parse(m_unico, m_nomi(e.Index)), [Enum].ToObject(m_unico, 0))
                Dim f As FieldInfo = TryCast(Membro(m_metodi, "MetAttivo"), FieldInfo)
                If f IsNot Nothing Then f.SetValue(m_metodi, v) Else DirectCast(Membro(m_metodi, "MetAttivo"), PropertyInfo).SetValue(m_metodi, v, Nothing)
                m_interno = True
                For k As Integer = 0 To m_nomi.Count - 1
                    If k <> e.Index Then m_lista.SetItemChecked(k, False)
                Next
                m_interno = False
            End If
            Cambiato()
        End Sub

        Private Sub Coef_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
            If m_interno OrElse m_lista.SelectedIndex < 0 Then Return
            Dim v As Double
            If Not CtrNumero.LeggiNumero(m_coef.Text, v) OrElse v < 0 Then
                m_coef.BackColor = Color.MistyRose
                Return
            End If
            m_coef.BackColor = SystemColors.Window
            Scrivi(m_metodi, "Met" & NomeMembro(m_nomi(m_lista.SelectedIndex)) & "Coef", v)
            Cambiato()
        End Sub

        Private Sub Dati_PropertyValueChanged(ByVal s As Object, ByVal e As PropertyValueChangedEventArgs)
            ' A field written through VistaCampi has already announced itself.
            If e.ChangedItem IsNot Nothing AndAlso TypeOf e.ChangedItem.PropertyDescriptor Is VistaCampi.Campo Then Return
            Cambiato()
        End Sub

        ''' <summary>
        ''' Runs GeoPalo.CalcolaPortate on the pile data given to the editor with this set alone and
        ''' shows the pile's results named in campiRisultato (or why they could not be computed).
        ''' </summary>
        Friend Sub VisualizzaResistenza()
            If DatiPalo Is Nothing OrElse OpzioniCalcolo Is Nothing Then
                m_risultato.Text = "Nessun palo di esempio: risultato non disponibile."
                Return
            End If
            Try
                Dim mi As MethodInfo = GetType(GeoPalo).GetMethod("CalcolaPortate", BindingFlags.Public Or BindingFlags.Static)
                If mi Is Nothing Then Throw New MissingMethodException("GeoPalo", "CalcolaPortate")
                Dim args(mi.GetParameters().Length - 1) As Object
                Dim dp As GeoDatiPalo = DatiPalo
                ' A sample pile comes with its soil but not yet its points along the axis.
                If dp.P.Count = 0 Then dp.Calcola(OpzioniCalcolo, Err.PattumieraErroriEsteso)
                args(0) = dp
                ' The calculation takes a set for each layer: this one in every layer.
                Dim insiemi As IList = CType(Activator.CreateInstance(GetType(List(Of )).MakeGenericType(m_metodi.GetType())), IList)
                For k As Integer = 0 To Math.Max(IndiceStrato, If(dp.Sond Is Nothing, 1, dp.Sond.StrNumero) - 1)
                    insiemi.Add(m_metodi)
                Next
                If m_posizione < args.Length Then args(m_posizione) = insiemi
                If args.Length > 6 Then args(6) = OpzioniCalcolo
                mi.Invoke(Nothing, args)
                ' A pile without tension enlargements (the sample pile) anchors with its base.
                If TypeOf m_metodi Is GeoPaloInsMetRa AndAlso dp.Palo.QaatNum = 0 Then GeoPalo.AncoraggioBase(dp, DirectCast(m_metodi, GeoPaloInsMetRa), OpzioniCalcolo)
                Dim portate As Object = Leggi(DatiPalo, "Portate")
                Dim sb As New Text.StringBuilder()
                For Each c As String In m_campiRisultato
                    ' a name ending in "()" is a per-layer result, read at IndiceStrato
                    Dim perStrato As Boolean = c.EndsWith("()")
                    Dim n As String = c.TrimEnd("("c, ")"c)
                    Dim v As Object = Leggi(portate, n, If(perStrato, IndiceStrato, -1))
                    If v IsNot Nothing AndAlso Not TypeOf v Is Array Then
                        sb.AppendFormat(CultureInfo.CurrentCulture, "{0}{1} = {2:G6}   ", n, If(perStrato, "(" & (IndiceStrato + 1) & ")", ""), v)
                    End If
                Next
                m_risultato.Text = If(sb.Length > 0, sb.ToString(), "Nessun risultato.")
            Catch ex As Exception
                Dim x As Exception = If(TypeOf ex Is TargetInvocationException AndAlso ex.InnerException IsNot Nothing, ex.InnerException, ex)
                m_risultato.Text = "Risultato non calcolabile: " & x.Message
            End Try
        End Sub
    End Class

    ''' <summary>Shows the public fields (and properties) of an object in a PropertyGrid, editable;
    ''' each field written calls cambiato.</summary>
    Friend NotInheritable Class VistaCampi
        Inherits ComponentModel.CustomTypeDescriptor

        Private ReadOnly m_oggetto As Object
        Private ReadOnly m_cambiato As Action

        Friend Sub New(ByVal o As Object, ByVal cambiato As Action)
            MyBase.New(ComponentModel.TypeDescriptor.GetProvider(o).GetTypeDescriptor(o))
            m_oggetto = o
            m_cambiato = cambiato
        End Sub

        Public Overrides Function GetProperties() As ComponentModel.PropertyDescriptorCollection
            Return GetProperties(Nothing)
        End Function

        Public Overrides Function GetProperties(ByVal attributes() As Attribute) As ComponentModel.PropertyDescriptorCollection
            Dim l As New List(Of ComponentModel.PropertyDescriptor)
            For Each f As FieldInfo In m_oggetto.GetType().GetFields(BindingFlags.Public Or BindingFlags.Instance)
                l.Add(New Campo(f, Me))
            Next
            For Each p As ComponentModel.PropertyDescriptor In ComponentModel.TypeDescriptor.GetProperties(m_oggetto)
                l.Add(p)
            Next
            Return New ComponentModel.PropertyDescriptorCollection(l.ToArray())
        End Function

        Public Overrides Function GetPropertyOwner(ByVal pd As ComponentModel.PropertyDescriptor) As Object
            Return m_oggetto
        End Function

        Friend NotInheritable Class Campo
            Inherits ComponentModel.PropertyDescriptor
            Private ReadOnly m_f As FieldInfo
            Private ReadOnly m_vista As VistaCampi
            Friend Sub New(ByVal f As FieldInfo, ByVal vista As VistaCampi)
                MyBase.New(f.Name, Nothing)
                m_f = f
                m_vista = vista
            End Sub
            Public Overrides ReadOnly Property ComponentType As Type
                Get
                    Return m_f.DeclaringType
                End Get
            End Property
            Public Overrides ReadOnly Property PropertyType As Type
                Get
                    Return m_f.FieldType
                End Get
            End Property
            Public Overrides ReadOnly Property IsReadOnly As Boolean
                Get
                    Return m_f.IsInitOnly
                End Get
            End Property
            ' The grid passes the object shown or the view itself, as the platform's grid does.
            Public Overrides Function GetValue(ByVal component As Object) As Object
                Return m_f.GetValue(m_vista.m_oggetto)
            End Function
            Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
                m_f.SetValue(m_vista.m_oggetto, value)
                OnValueChanged(m_vista.m_oggetto, EventArgs.Empty)
                If m_vista.m_cambiato IsNot Nothing Then m_vista.m_cambiato()
            End Sub
            Public Overrides Function CanResetValue(ByVal component As Object) As Boolean
                Return False
            End Function
            Public Overrides Sub ResetValue(ByVal component As Object)
            End Sub
            Public Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
                Return False
            End Function
        End Class
    End Class

    Public Class CtrPaloQb
        Inherits CtrPaloScheda
        Public Sub New()
            MyBase.New(New GeoPaloInsMetQb(), 1, New String() {"Qbc", "QbSDc"})
        End Sub
        Public ReadOnly Property QbMetodi As GeoPaloInsMetQb
            Get
                Return CType(Metodi, GeoPaloInsMetQb)
            End Get
        End Property
        Public Property QbMetodoSelezionato As [Enum]
            Get
                Return MetodoSelezionato
            End Get
            Set(ByVal value As [Enum])
                MetodoSelezionato = value
            End Set
        End Property
        Public Property QbDatiPalo As GeoDatiPalo
            Get
                Return DatiPalo
            End Get
            Set(ByVal value As GeoDatiPalo)
                DatiPalo = value
            End Set
        End Property
        Public Property QbOpzioniCalcolo As GeoPalo.OpzCalcolo
            Get
                Return OpzioniCalcolo
            End Get
            Set(ByVal value As GeoPalo.OpzCalcolo)
                OpzioniCalcolo = value
            End Set
        End Property
        Public Sub QbAggiorna(ByVal ricalcola As Boolean)
            Aggiorna(ricalcola)
        End Sub
        Public Sub QbVisualizzaResistenza()
            VisualizzaResistenza()
        End Sub
    End Class

    Public Class CtrPaloQs
        Inherits CtrPaloScheda
        Public Sub New()
            MyBase.New(New GeoPaloInsMetQs(), 2, New String() {"Qsc", "Qst", "QscParz()", "QstParz()"})
        End Sub
        Public ReadOnly Property QsMetodi As GeoPaloInsMetQs
            Get
                Return CType(Metodi, GeoPaloInsMetQs)
            End Get
        End Property
        Public Property QsMetodoSelezionato As [Enum]
            Get
                Return MetodoSelezionato
            End Get
            Set(ByVal value As [Enum])
                MetodoSelezionato = value
            End Set
        End Property
        Public Property QsDatiPalo As GeoDatiPalo
            Get
                Return DatiPalo
            End Get
            Set(ByVal value As GeoDatiPalo)
                DatiPalo = value
            End Set
        End Property
        Public Property QsOpzioniCalcolo As GeoPalo.OpzCalcolo
            Get
                Return OpzioniCalcolo
            End Get
            Set(ByVal value As GeoPalo.OpzCalcolo)
                OpzioniCalcolo = value
            End Set
        End Property
        ''' <summary>Layer whose shaft resistance is of interest.</summary>
        Public Property QsIndiceStrato As Integer
            Get
                Return IndiceStrato
            End Get
            Set(ByVal value As Integer)
                IndiceStrato = value
            End Set
        End Property
        Public Sub QsAggiorna(ByVal ricalcola As Boolean)
            Aggiorna(ricalcola)
        End Sub
        Public Sub QsVisualizzaResistenza()
            VisualizzaResistenza()
        End Sub
    End Class

    Public Class CtrPaloRa
        Inherits CtrPaloScheda
        Public Sub New()
            MyBase.New(New GeoPaloInsMetRa(), 3, New String() {"Rat"})
        End Sub
        Public ReadOnly Property RaMetodi As GeoPaloInsMetRa
            Get
                Return CType(Metodi, GeoPaloInsMetRa)
            End Get
        End Property
        Public Property RaMetodoSelezionato As [Enum]
            Get
                Return MetodoSelezionato
            End Get
            Set(ByVal value As [Enum])
                MetodoSelezionato = value
            End Set
        End Property
        Public Property RaDatiPalo As GeoDatiPalo
            Get
                Return DatiPalo
            End Get
            Set(ByVal value As GeoDatiPalo)
                DatiPalo = value
            End Set
        End Property
        Public Property RaOpzioniCalcolo As GeoPalo.OpzCalcolo
            Get
                Return OpzioniCalcolo
            End Get
            Set(ByVal value As GeoPalo.OpzCalcolo)
                OpzioniCalcolo = value
            End Set
        End Property
        Public Property RaIndiceStrato As Integer
            Get
                Return IndiceStrato
            End Get
            Set(ByVal value As Integer)
                IndiceStrato = value
            End Set
        End Property
        Public Sub RaAggiorna(ByVal ricalcola As Boolean)
            Aggiorna(ricalcola)
        End Sub
        Public Sub RaVisualizzaResistenza()
            VisualizzaResistenza()
        End Sub
    End Class

    Public Class CtrPaloTr
        Inherits CtrPaloScheda
        Public Sub New()
            MyBase.New(New GeoPaloInsMetTr(), 5, New String() {"TrcTrasl", "TrcRotaz", "TrcParz()"})
        End Sub
        Public ReadOnly Property TrMetodi As GeoPaloInsMetTr
            Get
                Return CType(Metodi, GeoPaloInsMetTr)
            End Get
        End Property
        Public Property TrMetodoSelezionato As [Enum]
            Get
                Return MetodoSelezionato
            End Get
            Set(ByVal value As [Enum])
                MetodoSelezionato = value
            End Set
        End Property
        Public Property TrDatiPalo As GeoDatiPalo
            Get
                Return DatiPalo
            End Get
            Set(ByVal value As GeoDatiPalo)
                DatiPalo = value
            End Set
        End Property
        Public Property TrOpzioniCalcolo As GeoPalo.OpzCalcolo
            Get
                Return OpzioniCalcolo
            End Get
            Set(ByVal value As GeoPalo.OpzCalcolo)
                OpzioniCalcolo = value
            End Set
        End Property
        Public Property TrIndiceStrato As Integer
            Get
                Return IndiceStrato
            End Get
            Set(ByVal value As Integer)
                IndiceStrato = value
            End Set
        End Property
        Public Sub TrAggiorna(ByVal ricalcola As Boolean)
            Aggiorna(ricalcola)
        End Sub
        Public Sub TrVisualizzaResistenza()
            VisualizzaResistenza()
        End Sub
    End Class

    Public Class CtrPaloKs
        Inherits CtrPaloScheda
        Public Sub New()
            MyBase.New(New GeoPaloInsMetKs(), 4, New String() {"Kso", "KsoMed()"})
        End Sub
        Public ReadOnly Property KsMetodi As GeoPaloInsMetKs
            Get
                Return CType(Metodi, GeoPaloInsMetKs)
            End Get
        End Property
        Public Property KsMetodoSelezionato As [Enum]
            Get
                Return MetodoSelezionato
            End Get
            Set(ByVal value As [Enum])
                MetodoSelezionato = value
            End Set
        End Property
        Public Property KsDatiPalo As GeoDatiPalo
            Get
                Return DatiPalo
            End Get
            Set(ByVal value As GeoDatiPalo)
                DatiPalo = value
            End Set
        End Property
        Public Property KsOpzioniCalcolo As GeoPalo.OpzCalcolo
            Get
                Return OpzioniCalcolo
            End Get
            Set(ByVal value As GeoPalo.OpzCalcolo)
                OpzioniCalcolo = value
            End Set
        End Property
        Public Property KsIndiceStrato As Integer
            Get
                Return IndiceStrato
            End Get
            Set(ByVal value As Integer)
                IndiceStrato = value
            End Set
        End Property
        Public Sub KsAggiorna(ByVal ricalcola As Boolean)
            Aggiorna(ricalcola)
        End Sub
        Public Sub KsVisualizzaRigidezza()
            VisualizzaResistenza()
        End Sub
    End Class

End Namespace
