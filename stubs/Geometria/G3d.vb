' Stand-in for the maker's library (OmniaIS): 3D point, vector (unit vector, vector product), closed
' or open 3D polyline and the 3D point distance.
Namespace OmniaIS
    Public Structure G3dPunto
        Public x As Double
        Public y As Double
        Public z As Double
        Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double)
            Me.x = x : Me.y = y : Me.z = z
        End Sub
        Public Shared ReadOnly Property Zero As G3dPunto
            Get
                Return New G3dPunto(0, 0, 0)
            End Get
        End Property
        ''' <summary>The vector from q to p.</summary>
        Public Shared Operator -(ByVal p As G3dPunto, ByVal q As G3dPunto) As G3dVettore
            Return New G3dVettore(p.x - q.x, p.y - q.y, p.z - q.z)
        End Operator
        Public Overrides Function ToString() As String
            Return String.Format("({0}; {1}; {2})", x, y, z)
        End Function
    End Structure

    Public Structure G3dVettore
        Public u As Double
        Public v As Double
        Public w As Double
        Public Sub New(ByVal u As Double, ByVal v As Double, ByVal w As Double)
            Me.u = u : Me.v = v : Me.w = w
        End Sub
        Public Shared ReadOnly Property Zero As G3dVettore
            Get
                Return New G3dVettore(0, 0, 0)
            End Get
        End Property
        ''' <summary>Makes this vector unit length (a zero vector stays zero).</summary>
        Public Sub Versore()
            Dim m As Double = Math.Sqrt(u * u + v * v + w * w)
            If m > 0 Then u /= m : v /= m : w /= m
        End Sub
        ''' <summary>Vector product Me × b.</summary>
        Public Function ProdVett(ByVal b As G3dVettore) As G3dVettore
            Return New G3dVettore(v * b.w - w * b.v, w * b.u - u * b.w, u * b.v - v * b.u)
        End Function
        Public Overrides Function ToString() As String
            Return String.Format("[{0}; {1}; {2}]", u, v, w)
        End Function
    End Structure

    Public Class G3dPolilinea
        Inherits GVertici(Of G3dPunto)
        Public Sub New()
        End Sub
        ''' <summary>A polyline of n vertices, all at the origin until set.</summary>
        Public Sub New(ByVal n As Integer)
            MyBase.New(n)
        End Sub
        Public Overloads Sub Aggiungi(ByVal x As Double, ByVal y As Double, ByVal z As Double)
            m_v.Add(New G3dPunto(x, y, z))
        End Sub
    End Class

    Public Class G3d
        Public Shared Function DistanzaPuntoPunto(ByVal p As G3dPunto, ByVal q As G3dPunto) As Double
            Dim dx As Double = q.x - p.x, dy As Double = q.y - p.y, dz As Double = q.z - p.z
            Return Math.Sqrt(dx * dx + dy * dy + dz * dz)
        End Function
    End Class
End Namespace
