' Stand-in for the maker's library (OmniaIS): a coordinate on an axis with the side from which it is
' approached (just left/below, at, just right/above), so values on both sides of a discontinuity can be
' told apart; ordering, negation and conversion from a plain number.
Namespace OmniaIS
    Public Structure MatCoordLim
        Implements IEquatable(Of MatCoordLim), IComparable(Of MatCoordLim)

        ''' <summary>
        ''' Side of approach. Every name means one of three sides of the number line: the smaller
        ''' coordinates (-1), the point itself (0) or the larger coordinates (+1). The names say it in
        ''' the words of each axis: with elevation (z up) Sopra/Alto/EstremoSup are the larger side,
        ''' with depth (s down) InfImm is the larger side and SupImm the smaller one.
        ''' </summary>
        Public Enum TipoPosizione
            Intermedio = 0
            Sinistra = -1
            StrettoASinistra = -1
            prima = -1
            prima_di_coordinata = -1
            EstremoInf = -1
            Sotto = -1
            Basso = -1
            SupImm = -1
            Destra = 1
            StrettoADestra = 1
            oltre = 1
            oltre_di_coord = 1
            EstremoSup = 1
            Sopra = 1
            Alto = 1
            InfImm = 1
        End Enum

        Private m_c As Double
        Private m_p As TipoPosizione

        Public Sub New(ByVal coordinata As Double, ByVal posizione As TipoPosizione)
            m_c = coordinata
            m_p = CType(Math.Sign(CInt(posizione)), TipoPosizione)
        End Sub

        Public Shared ReadOnly Property Zero As MatCoordLim
            Get
                Return New MatCoordLim(0, TipoPosizione.Intermedio)
            End Get
        End Property
        Public Property Coordinata As Double
            Get
                Return m_c
            End Get
            Set(ByVal value As Double)
                m_c = value
            End Set
        End Property
        ''' <summary>The coordinate (same as Coordinata).</summary>
        Public ReadOnly Property Valore As Double
            Get
                Return m_c
            End Get
        End Property
        Public ReadOnly Property Posizione As TipoPosizione
            Get
                Return m_p
            End Get
        End Property

        ''' <summary>A plain number is the point itself.</summary>
        Public Shared Widening Operator CType(ByVal d As Double) As MatCoordLim
            Return New MatCoordLim(d, TipoPosizione.Intermedio)
        End Operator
        ''' <summary>Reverses the axis: the coordinate changes sign and the side swaps.</summary>
        Public Shared Operator -(ByVal a As MatCoordLim) As MatCoordLim
            Return New MatCoordLim(-a.m_c, CType(-CInt(a.m_p), TipoPosizione))
        End Operator

        ''' <summary>Order along the axis: by coordinate, then smaller side, point, larger side.</summary>
        Public Function CompareTo(ByVal other As MatCoordLim) As Integer Implements IComparable(Of MatCoordLim).CompareTo
            If m_c < other.m_c Then Return -1
            If m_c > other.m_c Then Return 1
            Return CInt(m_p).CompareTo(CInt(other.m_p))
        End Function
        Public Overloads Function Equals(ByVal other As MatCoordLim) As Boolean Implements IEquatable(Of MatCoordLim).Equals
            Return m_c = other.m_c AndAlso m_p = other.m_p
        End Function
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Return TypeOf obj Is MatCoordLim AndAlso Equals(DirectCast(obj, MatCoordLim))
        End Function
        Public Overrides Function GetHashCode() As Integer
            Return m_c.GetHashCode() Xor CInt(m_p)
        End Function
        Public Shared Operator =(ByVal a As MatCoordLim, ByVal b As MatCoordLim) As Boolean
            Return a.Equals(b)
        End Operator
        Public Shared Operator <>(ByVal a As MatCoordLim, ByVal b As MatCoordLim) As Boolean
            Return Not a.Equals(b)
        End Operator
        Public Shared Operator <(ByVal a As MatCoordLim, ByVal b As MatCoordLim) As Boolean
            Return a.CompareTo(b) < 0
        End Operator
        Public Shared Operator >(ByVal a As MatCoordLim, ByVal b As MatCoordLim) As Boolean
            Return a.CompareTo(b) > 0
        End Operator
        Public Shared Operator <=(ByVal a As MatCoordLim, ByVal b As MatCoordLim) As Boolean
            Return a.CompareTo(b) <= 0
        End Operator
        Public Shared Operator >=(ByVal a As MatCoordLim, ByVal b As MatCoordLim) As Boolean
            Return a.CompareTo(b) >= 0
        End Operator
        Public Overrides Function ToString() As String
            Return String.Format("{0}{1}", m_c, If(m_p < 0, "-", If(m_p > 0, "+", "")))
        End Function

        ''' <summary>Sorts from the largest coordinate down (the larger side first at equal coordinates).</summary>
        Public Class ConfrontaDecr
            Implements IComparer(Of MatCoordLim)
            Public Function Compare(ByVal a As MatCoordLim, ByVal b As MatCoordLim) As Integer Implements IComparer(Of MatCoordLim).Compare
                Return b.CompareTo(a)
            End Function
        End Class
    End Structure
End Namespace
