' Stand-in for the maker's library (OmniaIS): keeps any data object (catalogues, library entries) in
' an XML file by its fields, and reads it back into a new object or into an existing one.
Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.Xml.Linq
Imports System.Globalization

Namespace OmniaIS

    ''' <summary>
    ''' Field-by-field XML form of a data object: numbers, text, enums, arrays and nested objects
    ''' (shared references kept). Delegates (event handlers) and windows components are left out.
    ''' </summary>
    Public NotInheritable Class ObjFile
        Private Sub New()
        End Sub

        Private Const BF As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly

        Public Shared Sub Salva(ByVal nomefile As String, ByVal obj As Object)
            Dim dir As String = IO.Path.GetDirectoryName(nomefile)
            If Not String.IsNullOrEmpty(dir) Then IO.Directory.CreateDirectory(dir)
            Dim ids As New Dictionary(Of Object, Integer)(New RifUguali())
            Dim doc As New XDocument(Scrivi("oggetto", obj, ids))
            doc.Save(nomefile)
        End Sub

        Public Shared Function Leggi(ByVal nomefile As String) As Object
            Dim doc As XDocument = XDocument.Load(nomefile)
            Return LeggiEl(doc.Root, New Dictionary(Of Integer, Object))
        End Function

        ''' <summary>Reads the file into obj: every field of obj takes the value kept.</summary>
        Public Shared Sub LeggiIn(ByVal nomefile As String, ByVal obj As Object)
            Dim letto As Object = Leggi(nomefile)
            If letto Is Nothing Then Return
            If Not obj.GetType().IsAssignableFrom(letto.GetType()) Then
                Throw New InvalidOperationException(String.Format("Il file ""{0}"" non contiene un oggetto {1}.", nomefile, obj.GetType().Name))
            End If
            CopiaCampi(letto, obj)
        End Sub

        ''' <summary>Copies every field of da into a (same type or a base of it).</summary>
        Public Shared Sub CopiaCampi(ByVal da As Object, ByVal a As Object)
            Dim t As Type = a.GetType()
            While t IsNot Nothing AndAlso t IsNot GetType(Object)
                For Each f As FieldInfo In t.GetFields(BF)
                    If Salta(f) Then Continue For
                    f.SetValue(a, f.GetValue(da))
                Next
                t = t.BaseType
            End While
        End Sub

        Private Shared Function Salta(ByVal f As FieldInfo) As Boolean
            If f.IsNotSerialized OrElse f.IsInitOnly AndAlso f.IsLiteral Then Return True
            If GetType([Delegate]).IsAssignableFrom(f.FieldType) Then Return True
            If GetType(ComponentModel.IComponent).IsAssignableFrom(f.FieldType) Then Return True
            Return False
        End Function

        Private Shared Function Semplice(ByVal t As Type) As Boolean
            Return t.IsPrimitive OrElse t.IsEnum OrElse t Is GetType(String) OrElse t Is GetType(Decimal) OrElse t Is GetType(DateTime)
        End Function

        Private Shared Function Scrivi(ByVal nome As String, ByVal v As Object, ByVal ids As Dictionary(Of Object, Integer)) As XElement
            Dim el As New XElement(nome)
            If v Is Nothing Then
                el.SetAttributeValue("nullo", "1")
                Return el
            End If
            Dim t As Type = v.GetType()
            el.SetAttributeValue("tipo", t.AssemblyQualifiedName)
            If Semplice(t) Then
                el.Value = Convert.ToString(If(t.IsEnum, Convert.ChangeType(v, [Enum].GetUnderlyingType(t)), v), CultureInfo.InvariantCulture)
                If t Is GetType(Double) Then el.Value = CDbl(v).ToString("R", CultureInfo.InvariantCulture)
                If t Is GetType(Single) Then el.Value = CSng(v).ToString("R", CultureInfo.InvariantCulture)
                If t Is GetType(DateTime) Then el.Value = CDate(v).ToBinary().ToString(CultureInfo.InvariantCulture)
                Return el
            End If
            If Not t.IsValueType Then
                Dim id As Integer
                If ids.TryGetValue(v, id) Then
                    el.SetAttributeValue("tipo", Nothing)
                    el.SetAttributeValue("rif", id)
                    Return el
                End If
                id = ids.Count + 1
                ids(v) = id
                el.SetAttributeValue("id", id)
            End If
            If t.IsArray Then
                Dim a As Array = DirectCast(v, Array)
                If a.Rank <> 1 Then
                    Dim dims(a.Rank - 1) As Integer
                    For r As Integer = 0 To a.Rank - 1
                        dims(r) = a.GetLength(r)
                    Next
                    el.SetAttributeValue("dim", String.Join(",", dims))
                Else
                    el.SetAttributeValue("dim", a.Length)
                End If
                For Each x As Object In a
                    el.Add(Scrivi("e", x, ids))
                Next
                Return el
            End If
            Dim tt As Type = t
            Dim liv As Integer = 0
            While tt IsNot Nothing AndAlso tt IsNot GetType(Object) AndAlso tt IsNot GetType(ValueType)
                For Each f As FieldInfo In tt.GetFields(BF)
                    If Salta(f) Then Continue For
                    Dim fe As XElement = Scrivi("f", f.GetValue(v), ids)
                    fe.SetAttributeValue("n", f.Name)
                    fe.SetAttributeValue("l", liv)
                    el.Add(fe)
                Next
                tt = tt.BaseType
                liv += 1
            End While
            Return el
        End Function

        Private Shared Function LeggiEl(ByVal el As XElement, ByVal ogg As Dictionary(Of Integer, Object)) As Object
            If el.Attribute("nullo") IsNot Nothing Then Return Nothing
            If el.Attribute("rif") IsNot Nothing Then Return ogg(CInt(el.Attribute("rif").Value))
            Dim t As Type = Type.GetType(el.Attribute("tipo").Value, True)
            If Semplice(t) Then
                Dim s As String = el.Value
                If t Is GetType(String) Then Return s
                If t Is GetType(DateTime) Then Return DateTime.FromBinary(Long.Parse(s, CultureInfo.InvariantCulture))
                If t.IsEnum Then Return [Enum].ToObject(t, Convert.ChangeType(s, [Enum].GetUnderlyingType(t), CultureInfo.InvariantCulture))
                Return Convert.ChangeType(s, t, CultureInfo.InvariantCulture)
            End If
            Dim idA As XAttribute = el.Attribute("id")
            If t.IsArray Then
                Dim dims() As Integer = el.Attribute("dim").Value.Split(","c).Select(Function(x) Integer.Parse(x, CultureInfo.InvariantCulture)).ToArray()
                Dim a As Array = Array.CreateInstance(t.GetElementType(), dims)
                If idA IsNot Nothing Then ogg(CInt(idA.Value)) = a
                Dim idx(dims.Length - 1) As Integer
                For Each ce As XElement In el.Elements("e")
                    a.SetValue(LeggiEl(ce, ogg), idx)
                    For r As Integer = dims.Length - 1 To 0 Step -1
                        idx(r) += 1
                        If idx(r) < dims(r) OrElse r = 0 Then Exit For
                        idx(r) = 0
                    Next
                Next
                Return a
            End If
            Dim o As Object = FormatterServices.GetUninitializedObject(t)
            If idA IsNot Nothing Then ogg(CInt(idA.Value)) = o
            For Each fe As XElement In el.Elements("f")
                Dim liv As Integer = CInt(fe.Attribute("l").Value)
                Dim tt As Type = t
                For k As Integer = 1 To liv
                    tt = tt.BaseType
                Next
                Dim f As FieldInfo = tt.GetField(fe.Attribute("n").Value, BF)
                If f Is Nothing Then Continue For
                f.SetValue(o, LeggiEl(fe, ogg))
            Next
            Return o
        End Function

        Private Class RifUguali
            Implements IEqualityComparer(Of Object)
            Public Overloads Function Equals(ByVal x As Object, ByVal y As Object) As Boolean Implements IEqualityComparer(Of Object).Equals
                Return ReferenceEquals(x, y)
            End Function
            Public Overloads Function GetHashCode(ByVal obj As Object) As Integer Implements IEqualityComparer(Of Object).GetHashCode
                Return Runtime.CompilerServices.RuntimeHelpers.GetHashCode(obj)
            End Function
        End Class
    End Class

End Namespace
