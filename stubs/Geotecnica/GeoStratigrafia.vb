' Stand-in for the maker's geotechnical library: a plane layered subsoil with water tables
' (GeoStrPiana2d) and the interfaces the program implements or reads (IGeoStratigrafia,
' IGeoSondaggioVerticale). Geostatic stresses are integrated through the layers: dry unit weight
' above the water, wet unit weight below it, pore pressure from the table top (or its
' piezometric level), K0 = 1 - sin(phi).
Namespace OmniaIS

    Partial Public Interface IGeoStratigrafia
        Function FluidoPunto(ByVal x As Double, ByVal y As Double, ByVal z As Double) As GeoFluido
        Function SondaggioVerticale(ByVal x As Double, ByVal y As Double) As IGeoSondaggioVerticale
        Function TensPressNeut(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double
        Function TensPressNeut(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double
        Function TensSigma1h0(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double
        Function TensSigma1h0(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double
        Function TensSigma1v0(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double
        Function TensSigma1v0(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double
        Function TensSigmah0(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double
        Function TensSigmah0(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double
        Function TensSigmav0(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double
        Function TensSigmav0(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double
        Function TerrenoPunto(ByVal x As Double, ByVal y As Double, ByVal z As Double) As GeoTerreno
    End Interface

    ''' <summary>The layers met by a vertical through one point, top to bottom.</summary>
    Partial Public Interface IGeoSondaggioVerticale
        ReadOnly Property StrNumero As Integer
        ReadOnly Property StrZ0(ByVal i As Integer) As Double
        ReadOnly Property StrZ1(ByVal i As Integer) As Double
        ReadOnly Property StrTerreno(ByVal i As Integer) As GeoTerreno
    End Interface

    Partial Public Class GeoStrPiana2d
        Implements IGeoStratigrafia

        ''' <summary>One layer: its soil type.</summary>
        Public Class StratoDati
            Public Terra As New GeoTerreno
        End Class
        ''' <summary>One water table between z0 (top) and z1 (bottom).</summary>
        Public Class FaldaDati
            Public Fluido As New GeoFluido
            Public Attiva As Boolean = True
            Public UsaZp As Boolean
            Public zp As Double
            Friend Z0 As Double
            Friend Z1 As Double
            ''' <summary>Level from which the pore pressure grows.</summary>
            Friend ReadOnly Property ZPiezo As Double
                Get
                    Return If(UsaZp, zp, Z0)
                End Get
            End Property
        End Class

        Private m_str As New List(Of StratoDati)
        Private m_z0 As New List(Of Double)
        Private m_z1 As New List(Of Double)
        Private m_fal As New List(Of FaldaDati)
        Public StrInclinazione As Double

        Public Property StrNumero As Integer
            Get
                Return m_str.Count
            End Get
            Set(ByVal n As Integer)
                While m_str.Count < n : m_str.Add(New StratoDati) : m_z0.Add(0) : m_z1.Add(0) : End While
                While m_str.Count > n AndAlso n >= 0 : m_str.RemoveAt(m_str.Count - 1) : m_z0.RemoveAt(m_z0.Count - 1) : m_z1.RemoveAt(m_z1.Count - 1) : End While
            End Set
        End Property
        Public ReadOnly Property Strato(ByVal i As Integer) As StratoDati
            Get
                If i >= m_str.Count Then StrNumero = i + 1
                Return m_str(i)
            End Get
        End Property
        Public Property StrZ0(ByVal i As Integer) As Double
            Get
                Return m_z0(i)
            End Get
            Set(ByVal v As Double)
                If i >= m_str.Count Then StrNumero = i + 1
                m_z0(i) = v
            End Set
        End Property
        ''' <summary>Bottom of layer i: the top of the next layer, or the stored bottom for the last.</summary>
        Public Property StrZ1(ByVal i As Integer) As Double
            Get
                If i < m_str.Count - 1 Then Return m_z0(i + 1)
                Return m_z1(i)
            End Get
            Set(ByVal v As Double)
                If i >= m_str.Count Then StrNumero = i + 1
                m_z1(i) = v
            End Set
        End Property
        Public Property FalNumero As Integer
            Get
                Return m_fal.Count
            End Get
            Set(ByVal n As Integer)
                While m_fal.Count < n : m_fal.Add(New FaldaDati) : End While
                While m_fal.Count > n AndAlso n >= 0 : m_fal.RemoveAt(m_fal.Count - 1) : End While
            End Set
        End Property
        Public ReadOnly Property Falda(ByVal j As Integer) As FaldaDati
            Get
                If j >= m_fal.Count Then FalNumero = j + 1
                Return m_fal(j)
            End Get
        End Property
        Public Property FalZ0(ByVal j As Integer) As Double
            Get
                Return m_fal(j).Z0
            End Get
            Set(ByVal v As Double)
                Falda(j).Z0 = v
            End Set
        End Property
        Public Property FalZ1(ByVal j As Integer) As Double
            Get
                Return m_fal(j).Z1
            End Get
            Set(ByVal v As Double)
                Falda(j).Z1 = v
            End Set
        End Property

        ''' <summary>Copies layers and water tables from the stratigraphy control: layers stack down
        ''' from its z0 by their heights.</summary>
        Public Sub CopiaDatiDaCtl(ByVal ctl As CtlStratigrafia)
            Dim c As Object = ctl
            StrNumero = 0 : FalNumero = 0
            Dim z As Double = c.z0
            Dim n As Integer = c.StrNumero
            For i = 0 To n - 1
                Dim s As Object = c.Strato(i)
                StrNumero = i + 1
                Dim t As GeoTerreno = m_str(i).Terra
                t.Nome = s.Nome : t.Tipo = s.Classe
                t.ClasseTerreno = s.ClasseTerreno : t.ClasseRoccia = s.ClasseRoccia
                t.CoeNumero = 1 : t.Coe(0) = s.Coe
                t.FiNumero = 1 : t.Fi(0) = s.Fi
                t.SuNumero = 1 : t.Su(0) = s.Su
                t.QuNumero = 1 : t.Qu(0) = s.Qu
                t.Gd = s.Gd : t.Gt = s.Gt : t.ModE1 = s.ModE1 : t.ModG1 = s.ModG1 : t.Liquef = s.Liquef
                m_z0(i) = z
                z -= CDbl(s.Altezza)
                m_z1(i) = z
            Next
            Dim nf As Integer = c.FalNumero
            For j = 0 To nf - 1
                Dim f As Object = c.Falda(j)
                Falda(j).Z0 = f.z0 : Falda(j).Z1 = f.z1
                Falda(j).Fluido.Gw = f.Gw : Falda(j).UsaZp = f.UsaZp : Falda(j).zp = f.zp
                Falda(j).Attiva = True
            Next
        End Sub

        Public Function SondaggioVerticale() As IGeoSondaggioVerticale
            Return New Sondaggio(Me, 0)
        End Function

        '--- geometry of the plane layers: the boundaries are shifted by x tan(inclination)
        Private Function Dz(ByVal x As Double) As Double
            Return x * Math.Tan(StrInclinazione * Math.PI / 180)
        End Function

        Friend Function IndiceStrato(ByVal x As Double, ByVal z As Double) As Integer
            Dim zz As Double = z - Dz(x)
            For i = 0 To m_str.Count - 1
                If zz <= m_z0(i) AndAlso zz >= StrZ1(i) Then
                    ' At a shared boundary the lower layer answers.
                    If zz = StrZ1(i) AndAlso i < m_str.Count - 1 Then Continue For
                    Return i
                End If
            Next
            Return -1
        End Function

        Private Function FaldaIn(ByVal z As Double) As FaldaDati
            For Each f In m_fal
                If f.Attiva AndAlso z <= f.Z0 AndAlso z >= f.Z1 Then Return f
            Next
            Return Nothing
        End Function

        Private Function PressNeut(ByVal z As Double, ByVal cgf As Double) As Double
            Dim f As FaldaDati = FaldaIn(z)
            If f Is Nothing Then Return 0
            Return Math.Max(0, cgf * f.Fluido.Gw * (f.ZPiezo - z))
        End Function

        Private Function SigmaV(ByVal x As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double
            If m_str.Count = 0 Then Return 0
            Dim d As Double = Dz(x)
            Dim ztop As Double = m_z0(0) + d
            If z >= ztop Then
                ' Above the ground only standing water weighs.
                Return PressNeut(z, cgf)
            End If
            ' Breakpoints: layer boundaries and water table limits between ztop and z.
            Dim pts As New List(Of Double) From {ztop, z}
            For i = 0 To m_str.Count - 1
                pts.Add(m_z0(i) + d) : pts.Add(StrZ1(i) + d)
            Next
            For Each f In m_fal
                If f.Attiva Then pts.Add(f.Z0) : pts.Add(f.Z1)
            Next
            Dim lst = pts.Where(Function(p) p <= ztop AndAlso p >= z).Distinct().OrderByDescending(Function(p) p).ToList()
            ' Standing water above the ground surface.
            Dim s As Double = 0
            Dim fs As FaldaDati = FaldaIn(ztop)
            If fs IsNot Nothing AndAlso fs.ZPiezo > ztop Then s += cgf * fs.Fluido.Gw * (fs.ZPiezo - ztop)
            For k = 0 To lst.Count - 2
                Dim zm As Double = 0.5 * (lst(k) + lst(k + 1))
                Dim ist As Integer = IndiceStrato(x, zm)
                If ist < 0 Then Continue For
                Dim t As GeoTerreno = m_str(ist).Terra
                Dim g As Double
                If FaldaIn(zm) IsNot Nothing Then
                    g = If(t.Gt > 0, t.Gt, t.Gd)
                Else
                    g = If(t.Gd > 0, t.Gd, t.Gt)
                End If
                s += cgt * g * (lst(k) - lst(k + 1))
            Next
            Return s
        End Function

        Friend Shared Function K0(ByVal t As GeoTerreno) As Double
            If t Is Nothing Then Return 0
            Dim fi As Double = t.FiMed
            If fi <= 0 Then Return 0.6
            Return 1 - Math.Sin(fi * Math.PI / 180)
        End Function

        '--- IGeoStratigrafia
        Private Function FluidoPunto(ByVal x As Double, ByVal y As Double, ByVal z As Double) As GeoFluido Implements IGeoStratigrafia.FluidoPunto
            Dim f As FaldaDati = FaldaIn(z)
            Return If(f Is Nothing, Nothing, f.Fluido)
        End Function
        Private Function SondaggioVerticale(ByVal x As Double, ByVal y As Double) As IGeoSondaggioVerticale Implements IGeoStratigrafia.SondaggioVerticale
            Return New Sondaggio(Me, x)
        End Function
        Private Function TensPressNeut(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double Implements IGeoStratigrafia.TensPressNeut
            Return PressNeut(z, 1)
        End Function
        Private Function TensPressNeut(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double Implements IGeoStratigrafia.TensPressNeut
            Return PressNeut(z, cgf)
        End Function
        Private Function TensSigmav0(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double Implements IGeoStratigrafia.TensSigmav0
            Return SigmaV(x, z, 1, 1)
        End Function
        Private Function TensSigmav0(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double Implements IGeoStratigrafia.TensSigmav0
            Return SigmaV(x, z, cgt, cgf)
        End Function
        Private Function TensSigma1v0(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double Implements IGeoStratigrafia.TensSigma1v0
            Return Math.Max(0, SigmaV(x, z, 1, 1) - PressNeut(z, 1))
        End Function
        Private Function TensSigma1v0(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double Implements IGeoStratigrafia.TensSigma1v0
            Return Math.Max(0, SigmaV(x, z, cgt, cgf) - PressNeut(z, cgf))
        End Function
        Private Function TensSigma1h0(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double Implements IGeoStratigrafia.TensSigma1h0
            Return TensSigma1h0(x, y, z, 1, 1)
        End Function
        Private Function TensSigma1h0(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double Implements IGeoStratigrafia.TensSigma1h0
            Dim ist As Integer = IndiceStrato(x, z)
            If ist < 0 Then Return 0
            Return K0(m_str(ist).Terra) * Math.Max(0, SigmaV(x, z, cgt, cgf) - PressNeut(z, cgf))
        End Function
        Private Function TensSigmah0(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double Implements IGeoStratigrafia.TensSigmah0
            Return TensSigma1h0(x, y, z, 1, 1) + PressNeut(z, 1)
        End Function
        Private Function TensSigmah0(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double Implements IGeoStratigrafia.TensSigmah0
            Return TensSigma1h0(x, y, z, cgt, cgf) + PressNeut(z, cgf)
        End Function
        Private Function TerrenoPunto(ByVal x As Double, ByVal y As Double, ByVal z As Double) As GeoTerreno Implements IGeoStratigrafia.TerrenoPunto
            Dim ist As Integer = IndiceStrato(x, z)
            Return If(ist < 0, Nothing, m_str(ist).Terra)
        End Function

        ''' <summary>Layers of the stratigraphy on the vertical at abscissa x.</summary>
        Private Class Sondaggio
            Implements IGeoSondaggioVerticale
            Private ReadOnly m_s As GeoStrPiana2d
            Private ReadOnly m_d As Double
            Friend Sub New(ByVal s As GeoStrPiana2d, ByVal x As Double)
                m_s = s : m_d = s.Dz(x)
            End Sub
            Public ReadOnly Property StrNumero As Integer Implements IGeoSondaggioVerticale.StrNumero
                Get
                    Return m_s.StrNumero
                End Get
            End Property
            Public ReadOnly Property StrZ0(ByVal i As Integer) As Double Implements IGeoSondaggioVerticale.StrZ0
                Get
                    Return m_s.StrZ0(i) + m_d
                End Get
            End Property
            Public ReadOnly Property StrZ1(ByVal i As Integer) As Double Implements IGeoSondaggioVerticale.StrZ1
                Get
                    Return m_s.StrZ1(i) + m_d
                End Get
            End Property
            Public ReadOnly Property StrTerreno(ByVal i As Integer) As GeoTerreno Implements IGeoSondaggioVerticale.StrTerreno
                Get
                    Return m_s.Strato(i).Terra
                End Get
            End Property
        End Class
    End Class
End Namespace
