' Stand-in for the maker's library (OmniaIS): the options tree (branches, folders, typed parameters)
' with its values kept by type and index, copy, reset to defaults, and a plain text file form.
Imports System.Globalization
Imports System.IO

Namespace OmniaIS

    ''' <summary>Kind of value of a parameter; each kind has its own numbering.</summary>
    Public Enum PrmTipo
        [Boolean] = 0
        [Integer] = 1
        [Double] = 2
        Colore = 3
        Stringa = 4
    End Enum

    ''' <summary>Description of one parameter: kind, index, text, dimension, default and limits.</summary>
    Public Class PrmParametro
        Public ReadOnly Tipo As PrmTipo
        Public ReadOnly Indice As Integer
        Public ReadOnly Descrizione As String
        Public ReadOnly Dimensione As Object
        Public ReadOnly Predefinito As Object
        Public ReadOnly Minimo As Object
        Public ReadOnly Massimo As Object

        Friend Sub New(ByVal tipo As PrmTipo, ByVal indice As Integer, ByVal descrizione As String, ByVal dimensione As Object,
                       ByVal predefinito As Object, ByVal minimo As Object, ByVal massimo As Object)
            Me.Tipo = tipo : Me.Indice = indice : Me.Descrizione = descrizione : Me.Dimensione = dimensione
            Me.Minimo = minimo : Me.Massimo = massimo
            Me.Predefinito = Converti(predefinito)
        End Sub

        ''' <summary>Brings a value to the kind of the parameter and inside its limits.</summary>
        Public Function Converti(ByVal v As Object) As Object
            Select Case Tipo
                Case PrmTipo.Boolean : Return CBool(v)
                Case PrmTipo.Integer
                    Dim n As Integer = CInt(v)
                    If Minimo IsNot Nothing AndAlso n < CInt(Minimo) Then n = CInt(Minimo)
                    If Massimo IsNot Nothing AndAlso n > CInt(Massimo) Then n = CInt(Massimo)
                    Return n
                Case PrmTipo.Double
                    Dim d As Double = CDbl(v)
                    If Minimo IsNot Nothing AndAlso d < CDbl(Minimo) Then d = CDbl(Minimo)
                    If Massimo IsNot Nothing AndAlso d > CDbl(Massimo) Then d = CDbl(Massimo)
                    Return d
                Case PrmTipo.Colore
                    If TypeOf v Is Color Then Return v
                    Return Color.FromArgb(CInt(v))
                Case Else
                    If v Is Nothing Then Return String.Empty
                    Return CStr(v)
            End Select
        End Function

        ''' <summary>Text of a value of this parameter, as written in the options file.</summary>
        Friend Function Testo(ByVal v As Object) As String
            Select Case Tipo
                Case PrmTipo.Boolean : Return If(CBool(v), "1", "0")
                Case PrmTipo.Integer : Return CInt(v).ToString(CultureInfo.InvariantCulture)
                Case PrmTipo.Double : Return CDbl(v).ToString("R", CultureInfo.InvariantCulture)
                Case PrmTipo.Colore : Return CType(v, Color).ToArgb().ToString(CultureInfo.InvariantCulture)
                Case Else : Return CStr(v).Replace(vbCr, " ").Replace(vbLf, " ")
            End Select
        End Function

        ''' <summary>Value read back from its text (see Testo).</summary>
        Friend Function DaTesto(ByVal s As String) As Object
            Select Case Tipo
                Case PrmTipo.Boolean : Return Converti(s.Trim() = "1" OrElse String.Compare(s.Trim(), "true", True) = 0)
                Case PrmTipo.Integer : Return Converti(Integer.Parse(s.Trim(), CultureInfo.InvariantCulture))
                Case PrmTipo.Double : Return Converti(Double.Parse(s.Trim(), CultureInfo.InvariantCulture))
                Case PrmTipo.Colore : Return Color.FromArgb(Integer.Parse(s.Trim(), CultureInfo.InvariantCulture))
                Case Else : Return s
            End Select
        End Function
    End Class

    ''' <summary>A folder of parameters inside a branch.</summary>
    Public Class PrmParCartella
        Private ReadOnly m_radice As PrmParametri
        Public ReadOnly Property Nome As String
        Public ReadOnly Property Parametri As New List(Of PrmParametro)

        Friend Sub New(ByVal radice As PrmParametri, ByVal nome As String)
            m_radice = radice
            Me.Nome = nome
        End Sub

        Private Sub Aggiungi(ByVal p As PrmParametro)
            Parametri.Add(p)
            m_radice.Registra(p)
        End Sub

        Public Sub AggiungiParBoolean(ByVal indice As Integer, ByVal descrizione As String, ByVal predefinito As Boolean)
            Aggiungi(New PrmParametro(PrmTipo.Boolean, indice, descrizione, Nothing, predefinito, Nothing, Nothing))
        End Sub

        Public Sub AggiungiParColor(ByVal indice As Integer, ByVal descrizione As String, ByVal predefinito As Color)
            Aggiungi(New PrmParametro(PrmTipo.Colore, indice, descrizione, Nothing, predefinito, Nothing, Nothing))
        End Sub

        Public Sub AggiungiParString(ByVal indice As Integer, ByVal descrizione As String, ByVal predefinito As String)
            Aggiungi(New PrmParametro(PrmTipo.Stringa, indice, descrizione, Nothing, predefinito, Nothing, Nothing))
        End Sub

        Public Sub AggiungiParIntegerConvalidaMin(ByVal indice As Integer, ByVal descrizione As String, ByVal dimensione As Object,
                                                  ByVal predefinito As Integer, ByVal minimo As Integer)
            Aggiungi(New PrmParametro(PrmTipo.Integer, indice, descrizione, dimensione, predefinito, minimo, Nothing))
        End Sub

        Public Sub AggiungiParIntegerConvalidaMinMax(ByVal indice As Integer, ByVal descrizione As String, ByVal dimensione As Object,
                                                     ByVal predefinito As Integer, ByVal minimo As Integer, ByVal massimo As Integer)
            Aggiungi(New PrmParametro(PrmTipo.Integer, indice, descrizione, dimensione, predefinito, minimo, massimo))
        End Sub

        Public Sub AggiungiParDoubleConvalidaMin(ByVal indice As Integer, ByVal descrizione As String, ByVal dimensione As Object,
                                                 ByVal predefinito As Double, ByVal minimo As Double)
            Aggiungi(New PrmParametro(PrmTipo.Double, indice, descrizione, dimensione, predefinito, minimo, Nothing))
        End Sub

        Public Sub AggiungiParDoubleConvalidaMinMax(ByVal indice As Integer, ByVal descrizione As String, ByVal dimensione As Object,
                                                    ByVal predefinito As Double, ByVal minimo As Double, ByVal massimo As Double)
            Aggiungi(New PrmParametro(PrmTipo.Double, indice, descrizione, dimensione, predefinito, minimo, massimo))
        End Sub
    End Class

    ''' <summary>A branch of the options tree: sub-branches and folders.</summary>
    Public Class PrmParRamo
        Private ReadOnly m_radice As PrmParametri
        Public ReadOnly Property Nome As String
        Public ReadOnly Property Rami As New List(Of PrmParRamo)
        Public ReadOnly Property Cartelle As New List(Of PrmParCartella)

        Friend Sub New(ByVal radice As PrmParametri, ByVal nome As String)
            m_radice = radice
            Me.Nome = nome
        End Sub

        Public Function AggiungiRamo(ByVal nome As String) As PrmParRamo
            Dim r As New PrmParRamo(m_radice, nome)
            Rami.Add(r)
            Return r
        End Function

        Public Function AggiungiCartella(ByVal nome As String) As PrmParCartella
            Dim c As New PrmParCartella(m_radice, nome)
            Cartelle.Add(c)
            Return c
        End Function
    End Class

    ''' <summary>
    ''' One set of options (a category): the tree that describes them and their current values. Each
    ''' kind (Boolean, Integer, Double, Color, String) has its own indices. An index given twice shares
    ''' one value, whose default is the first one given.
    ''' </summary>
    Public Class PrmParametri
        Public ReadOnly Property Titolo As String
        Public ReadOnly Property Rami As New List(Of PrmParRamo)
        Private m_desc(4) As Dictionary(Of Integer, PrmParametro)
        Private m_val(4) As Dictionary(Of Integer, Object)

        Public Sub New(ByVal titolo As String)
            Me.Titolo = titolo
            For t As Integer = 0 To 4
                m_desc(t) = New Dictionary(Of Integer, PrmParametro)
                m_val(t) = New Dictionary(Of Integer, Object)
            Next
        End Sub

        Public Function AggiungiRamo(ByVal nome As String) As PrmParRamo
            Dim r As New PrmParRamo(Me, nome)
            Rami.Add(r)
            Return r
        End Function

        Friend Sub Registra(ByVal p As PrmParametro)
            If m_desc(p.Tipo).ContainsKey(p.Indice) Then Return
            m_desc(p.Tipo)(p.Indice) = p
            m_val(p.Tipo)(p.Indice) = p.Predefinito
        End Sub

        ''' <summary>Description of parameter (tipo, indice), Nothing when not defined.</summary>
        Public Function Descrittore(ByVal tipo As PrmTipo, ByVal indice As Integer) As PrmParametro
            Dim p As PrmParametro = Nothing
            m_desc(tipo).TryGetValue(indice, p)
            Return p
        End Function

        ''' <summary>Current value of a parameter by kind and index.</summary>
        Public Property Valore(ByVal tipo As PrmTipo, ByVal indice As Integer) As Object
            Get
                Dim v As Object = Nothing
                If Not m_val(tipo).TryGetValue(indice, v) Then Throw NonDefinito(tipo, indice)
                Return v
            End Get
            Set(ByVal value As Object)
                Dim p As PrmParametro = Descrittore(tipo, indice)
                If p Is Nothing Then Throw NonDefinito(tipo, indice)
                m_val(tipo)(indice) = p.Converti(value)
            End Set
        End Property

        Private Function NonDefinito(ByVal tipo As PrmTipo, ByVal indice As Integer) As Exception
            Return New ArgumentOutOfRangeException(NameOf(indice), String.Format("Parametro {0} {1} non definito in ""{2}"".", tipo, indice, Titolo))
        End Function

        Public Property ParBoolean(ByVal indice As Integer) As Boolean
            Get
                Return CBool(Valore(PrmTipo.Boolean, indice))
            End Get
            Set(ByVal value As Boolean)
                Valore(PrmTipo.Boolean, indice) = value
            End Set
        End Property

        Public Property ParInteger(ByVal indice As Integer) As Integer
            Get
                Return CInt(Valore(PrmTipo.Integer, indice))
            End Get
            Set(ByVal value As Integer)
                Valore(PrmTipo.Integer, indice) = value
            End Set
        End Property

        Public Property ParDouble(ByVal indice As Integer) As Double
            Get
                Return CDbl(Valore(PrmTipo.Double, indice))
            End Get
            Set(ByVal value As Double)
                Valore(PrmTipo.Double, indice) = value
            End Set
        End Property

        Public Property ParColor(ByVal indice As Integer) As Color
            Get
                Return CType(Valore(PrmTipo.Colore, indice), Color)
            End Get
            Set(ByVal value As Color)
                Valore(PrmTipo.Colore, indice) = value
            End Set
        End Property

        Public Property ParString(ByVal indice As Integer) As String
            Get
                Return CStr(Valore(PrmTipo.Stringa, indice))
            End Get
            Set(ByVal value As String)
                Valore(PrmTipo.Stringa, indice) = value
            End Set
        End Property

        ''' <summary>A copy with its own values (the description tree is shared).</summary>
        Public Function Clone() As PrmParametri
            Dim c As PrmParametri = DirectCast(MemberwiseClone(), PrmParametri)
            c.m_val = New Dictionary(Of Integer, Object)(4) {}
            For t As Integer = 0 To 4
                c.m_val(t) = New Dictionary(Of Integer, Object)(m_val(t))
            Next
            Return c
        End Function

        ''' <summary>Takes the values of origine, index by index, for the parameters both define.</summary>
        Public Sub Copia(ByVal origine As PrmParametri)
            If origine Is Nothing OrElse origine Is Me Then Return
            For t As Integer = 0 To 4
                For Each kv As KeyValuePair(Of Integer, Object) In origine.m_val(t)
                    If m_desc(t).ContainsKey(kv.Key) Then m_val(t)(kv.Key) = m_desc(t)(kv.Key).Converti(kv.Value)
                Next
            Next
        End Sub

        ''' <summary>Puts every parameter back to its default.</summary>
        Public Sub Reimposta()
            For t As Integer = 0 To 4
                For Each kv As KeyValuePair(Of Integer, PrmParametro) In m_desc(t)
                    m_val(t)(kv.Key) = kv.Value.Predefinito
                Next
            Next
        End Sub

        ''' <summary>Writes the values as lines "kind;index;value".</summary>
        Public Sub Salva(ByVal nomefile As String)
            Dim dir As String = Path.GetDirectoryName(nomefile)
            If Not String.IsNullOrEmpty(dir) Then Directory.CreateDirectory(dir)
            Using sw As New StreamWriter(nomefile, False, System.Text.Encoding.UTF8)
                sw.WriteLine("# " & Titolo)
                For t As Integer = 0 To 4
                    For Each kv As KeyValuePair(Of Integer, Object) In m_val(t)
                        sw.WriteLine(String.Format(CultureInfo.InvariantCulture, "{0};{1};{2}", t, kv.Key, m_desc(t)(kv.Key).Testo(kv.Value)))
                    Next
                Next
            End Using
        End Sub

        ''' <summary>
        ''' Reads back a file written by Salva. Values of parameters not defined here, or that cannot
        ''' be read, are skipped (they keep their current value). Returns how many were read.
        ''' </summary>
        Public Function Leggi(ByVal nomefile As String) As Integer
            Dim n As Integer = 0
            For Each riga As String In File.ReadAllLines(nomefile, System.Text.Encoding.UTF8)
                If riga.StartsWith("#") Then Continue For
                Dim c() As String = riga.Split(New Char() {";"c}, 3)
                If c.Length < 3 Then Continue For
                Dim t, i As Integer
                If Not Integer.TryParse(c(0), t) OrElse t < 0 OrElse t > 4 Then Continue For
                If Not Integer.TryParse(c(1), i) OrElse Not m_desc(t).ContainsKey(i) Then Continue For
                Try
                    m_val(t)(i) = m_desc(t)(i).DaTesto(c(2))
                    n += 1
                Catch ex As FormatException
                Catch ex As OverflowException
                End Try
            Next
            Return n
        End Function
    End Class

End Namespace
