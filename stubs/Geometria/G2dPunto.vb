' Stand-in for the maker's library (OmniaIS): 2D point and vector values (x, y / u, v) with translation,
' rotation, rounding and the point/vector arithmetic the program uses.
Namespace OmniaIS
    Public Structure G2dPunto
        Public x As Double
        Public y As Double

        Public Sub New(ByVal x As Double, ByVal y As Double)
            Me.x = x : Me.y = y
        End Sub
        ''' <summary>The point p moved by the vector v.</summary>
        Public Sub New(ByVal p As G2dPunto, ByVal v As G2dVettore)
            x = p.x + v.u : y = p.y + v.v
        End Sub

        Public Shared ReadOnly Property Zero As G2dPunto
            Get
                Return New G2dPunto(0, 0)
            End Get
        End Property

        Public Function Traslato(ByVal dx As Double, ByVal dy As Double) As G2dPunto
            Return New G2dPunto(x + dx, y + dy)
        End Function
        Public Function Traslato(ByVal v As G2dVettore) As G2dPunto
            Return New G2dPunto(x + v.u, y + v.v)
        End Function
        ''' <summary>Moves this point in place.</summary>
        Public Sub Somma(ByVal dx As Double, ByVal dy As Double)
            x += dx : y += dy
        End Sub
        Public Sub Somma(ByVal v As G2dVettore)
            x += v.u : y += v.v
        End Sub
        ''' <summary>Copy with both coordinates rounded to n decimals.</summary>
        Public Function Arrotondato(ByVal n As Integer) As G2dPunto
            Return New G2dPunto(Math.Round(x, n), Math.Round(y, n))
        End Function

        Public Shared Operator +(ByVal p As G2dPunto, ByVal v As G2dVettore) As G2dPunto
            Return New G2dPunto(p.x + v.u, p.y + v.v)
        End Operator
        Public Shared Operator -(ByVal p As G2dPunto, ByVal v As G2dVettore) As G2dPunto
            Return New G2dPunto(p.x - v.u, p.y - v.v)
        End Operator
        Public Shared Operator -(ByVal p As G2dPunto, ByVal q As G2dPunto) As G2dVettore
            Return New G2dVettore(p.x - q.x, p.y - q.y)
        End Operator

        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If Not TypeOf obj Is G2dPunto Then Return False
            Dim p As G2dPunto = DirectCast(obj, G2dPunto)
            Return p.x = x AndAlso p.y = y
        End Function
        Public Overrides Function GetHashCode() As Integer
            Return x.GetHashCode() Xor (y.GetHashCode() << 13)
        End Function
        Public Overrides Function ToString() As String
            Return String.Format("({0}; {1})", x, y)
        End Function
    End Structure

    Public Structure G2dVettore
        Public u As Double
        Public v As Double

        Public Sub New(ByVal u As Double, ByVal v As Double)
            Me.u = u : Me.v = v
        End Sub
        ''' <summary>The vector from p0 to p1.</summary>
        Public Sub New(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto)
            u = p1.x - p0.x : v = p1.y - p0.y
        End Sub

        Public Shared ReadOnly Property Zero As G2dVettore
            Get
                Return New G2dVettore(0, 0)
            End Get
        End Property
        Public Shared ReadOnly Property VersoreIx As G2dVettore
            Get
                Return New G2dVettore(1, 0)
            End Get
        End Property
        Public Shared ReadOnly Property VersoreJy As G2dVettore
            Get
                Return New G2dVettore(0, 1)
            End Get
        End Property

        ''' <summary>Length; setting it scales the vector, keeping its direction.</summary>
        Public Property Modulo As Double
            Get
                Return Math.Sqrt(u * u + v * v)
            End Get
            Set(ByVal value As Double)
                Dim m As Double = Math.Sqrt(u * u + v * v)
                If m > 0 Then
                    u *= value / m : v *= value / m
                End If
            End Set
        End Property
        ''' <summary>Rotates in place by a (radians, counter-clockwise).</summary>
        Public Sub Ruota(ByVal a As Double)
            Dim c As Double = Math.Cos(a), s As Double = Math.Sin(a)
            Dim nu As Double = u * c - v * s
            v = u * s + v * c
            u = nu
        End Sub
        ''' <summary>Copy turned 90 degrees counter-clockwise.</summary>
        Public Function Ruotato90a() As G2dVettore
            Return New G2dVettore(-v, u)
        End Function
        ''' <summary>Copy turned 270 degrees counter-clockwise (90 clockwise).</summary>
        Public Function Ruotato270a() As G2dVettore
            Return New G2dVettore(v, -u)
        End Function
        ''' <summary>Makes this vector unit length (a zero vector stays zero).</summary>
        Public Sub Versore()
            Dim m As Double = Math.Sqrt(u * u + v * v)
            If m > 0 Then u /= m : v /= m
        End Sub

        Public Shared Operator *(ByVal a As G2dVettore, ByVal k As Double) As G2dVettore
            Return New G2dVettore(a.u * k, a.v * k)
        End Operator
        Public Shared Operator *(ByVal k As Double, ByVal a As G2dVettore) As G2dVettore
            Return New G2dVettore(a.u * k, a.v * k)
        End Operator
        Public Shared Operator +(ByVal a As G2dVettore, ByVal b As G2dVettore) As G2dVettore
            Return New G2dVettore(a.u + b.u, a.v + b.v)
        End Operator
        Public Shared Operator -(ByVal a As G2dVettore, ByVal b As G2dVettore) As G2dVettore
            Return New G2dVettore(a.u - b.u, a.v - b.v)
        End Operator
        Public Shared Operator -(ByVal a As G2dVettore) As G2dVettore
            Return New G2dVettore(-a.u, -a.v)
        End Operator
        Public Overrides Function ToString() As String
            Return String.Format("[{0}; {1}]", u, v)
        End Function
    End Structure
End Namespace
