' Stand-in for the maker's library (OmniaIS.ICadDxfDisegno): the sink that CAD elements export DXF entities to,
' and CadScrittoreDxf, which writes them as an ASCII DXF (R12) text file.
Imports System.Globalization
Imports System.Text

Namespace OmniaIS
    Partial Public Interface ICadDxfDisegno
        ' Layer of the entities written next.
        Property Livello As String
        Sub Linea(ByVal x0 As Double, ByVal y0 As Double, ByVal x1 As Double, ByVal y1 As Double, ByVal col As Color)
        Sub Cerchio(ByVal x As Double, ByVal y As Double, ByVal r As Double, ByVal col As Color)
        Sub Polilinea(ByVal pts As G2dPunto(), ByVal chiusa As Boolean, ByVal col As Color)
        ' rot in degrees.
        Sub Testo(ByVal x As Double, ByVal y As Double, ByVal h As Double, ByVal txt As String, ByVal rot As Double, ByVal all As G2d.Allineamento, ByVal col As Color)
        ' A filled area: written as a closed outline on the layer "<layer>_RETINI".
        Sub Retino(ByVal pts As G2dPunto(), ByVal col As Color)
    End Interface

    Public Class CadScrittoreDxf
        Implements ICadDxfDisegno
        Private m_ent As New StringBuilder
        Private m_liv As String = "0"
        Private m_livelli As New List(Of String) From {"0"}
        Private Shared ReadOnly IC As CultureInfo = CultureInfo.InvariantCulture

        Public Property Livello As String Implements ICadDxfDisegno.Livello
            Get
                Return m_liv
            End Get
            Set(ByVal value As String)
                m_liv = NomeValido(value)
                If Not m_livelli.Contains(m_liv) Then m_livelli.Add(m_liv)
            End Set
        End Property

        Private Shared Function NomeValido(ByVal s As String) As String
            If String.IsNullOrEmpty(s) Then Return "0"
            Dim sb As New StringBuilder
            For Each c As Char In s
                sb.Append(If(Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "-"c, c, "_"c))
            Next
            Return sb.ToString()
        End Function

        Private Sub C(ByVal code As Integer, ByVal v As String)
            m_ent.Append(code.ToString(IC)).Append(vbCrLf).Append(v).Append(vbCrLf)
        End Sub
        Private Sub C(ByVal code As Integer, ByVal v As Double)
            C(code, v.ToString("0.0#########", IC))
        End Sub
        Private Sub Testa(ByVal tipo As String, ByVal col As Color, Optional ByVal liv As String = Nothing)
            C(0, tipo)
            C(8, If(liv, m_liv))
            C(62, Dxf.IndiceACI(col).ToString(IC))
        End Sub

        Public Sub Linea(ByVal x0 As Double, ByVal y0 As Double, ByVal x1 As Double, ByVal y1 As Double, ByVal col As Color) Implements ICadDxfDisegno.Linea
            Testa("LINE", col)
            C(10, x0) : C(20, y0) : C(30, 0.0)
            C(11, x1) : C(21, y1) : C(31, 0.0)
        End Sub

        Public Sub Cerchio(ByVal x As Double, ByVal y As Double, ByVal r As Double, ByVal col As Color) Implements ICadDxfDisegno.Cerchio
            Testa("CIRCLE", col)
            C(10, x) : C(20, y) : C(30, 0.0) : C(40, r)
        End Sub

        Private Sub Poli(ByVal pts As G2dPunto(), ByVal chiusa As Boolean, ByVal col As Color, ByVal liv As String)
            If pts Is Nothing OrElse pts.Length < 2 Then Return
            Testa("POLYLINE", col, liv)
            C(66, "1") : C(10, 0.0) : C(20, 0.0) : C(30, 0.0) : C(70, If(chiusa, "1", "0"))
            For Each p As G2dPunto In pts
                C(0, "VERTEX") : C(8, liv) : C(10, p.x) : C(20, p.y) : C(30, 0.0)
            Next
            C(0, "SEQEND") : C(8, liv)
        End Sub

        Public Sub Polilinea(ByVal pts As G2dPunto(), ByVal chiusa As Boolean, ByVal col As Color) Implements ICadDxfDisegno.Polilinea
            Poli(pts, chiusa, col, m_liv)
        End Sub

        Public Sub Retino(ByVal pts As G2dPunto(), ByVal col As Color) Implements ICadDxfDisegno.Retino
            Dim liv As String = m_liv & "_RETINI"
            If Not m_livelli.Contains(liv) Then m_livelli.Add(liv)
            Poli(pts, True, col, liv)
        End Sub

        Public Sub Testo(ByVal x As Double, ByVal y As Double, ByVal h As Double, ByVal txt As String, ByVal rot As Double, ByVal all As G2d.Allineamento, ByVal col As Color) Implements ICadDxfDisegno.Testo
            If String.IsNullOrEmpty(txt) Then Return
            Dim n As String = all.ToString()
            ' Horizontal justification 72 (0 left, 1 centre, 2 right) and vertical 73 (1 bottom, 2 middle, 3 top).
            Dim hj As Integer = If(n.EndsWith("Destra"), 0, If(n.EndsWith("Sinistra"), 2, 1))
            Dim vj As Integer = If(n.StartsWith("Sopra"), 1, If(n.StartsWith("Sotto"), 3, 2))
            Testa("TEXT", col)
            C(10, x) : C(20, y) : C(30, 0.0) : C(40, If(h > 0, h, 1.0))
            C(1, txt.Replace(vbCr, " ").Replace(vbLf, " "))
            C(50, rot)
            C(72, hj.ToString(IC))
            C(11, x) : C(21, y) : C(31, 0.0)
            C(73, vj.ToString(IC))
        End Sub

        Public Sub Salva(ByVal nomefile As String)
            Dim sb As New StringBuilder
            Dim a As Action(Of Integer, String) = Sub(code, v) sb.Append(code.ToString(IC)).Append(vbCrLf).Append(v).Append(vbCrLf)
            a(0, "SECTION") : a(2, "HEADER") : a(9, "$ACADVER") : a(1, "AC1009") : a(0, "ENDSEC")
            a(0, "SECTION") : a(2, "TABLES")
            a(0, "TABLE") : a(2, "LAYER") : a(70, m_livelli.Count.ToString(IC))
            For Each l As String In m_livelli
                a(0, "LAYER") : a(2, l) : a(70, "0") : a(62, "7") : a(6, "CONTINUOUS")
            Next
            a(0, "ENDTAB") : a(0, "ENDSEC")
            a(0, "SECTION") : a(2, "ENTITIES")
            sb.Append(m_ent.ToString())
            a(0, "ENDSEC") : a(0, "EOF")
            IO.File.WriteAllText(nomefile, sb.ToString(), New UTF8Encoding(False))
        End Sub
    End Class
End Namespace
