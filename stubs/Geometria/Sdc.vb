' Stand-in for the maker's library (OmniaIS): the six internal forces of a section (three forces, three
' moments) with reduction of a force to a point, and the stresses of a hollow circular section.
Namespace OmniaIS
    Public Class SdcSestettoSol
        Public NorX As Double
        Public NorY As Double
        Public NorZ As Double
        Public MomX As Double
        Public MomY As Double
        Public MomZ As Double

        Public Sub New()
        End Sub
        Public Sub New(ByVal nx As Double, ByVal ny As Double, ByVal nz As Double, ByVal mx As Double, ByVal my As Double, ByVal mz As Double)
            NorX = nx : NorY = ny : NorZ = nz
            MomX = mx : MomY = my : MomZ = mz
        End Sub
        ''' <summary>
        ''' Adds the force f applied at pa, moved to the reduction point pr: the forces add up and the
        ''' moments gain (pa - pr) × f.
        ''' </summary>
        Public Sub Somma(ByVal pr As G3dPunto, ByVal f As G3dVettore, ByVal pa As G3dPunto)
            Dim m As G3dVettore = (pa - pr).ProdVett(f)
            NorX += f.u : NorY += f.v : NorZ += f.w
            MomX += m.u : MomY += m.v : MomZ += m.w
        End Sub
    End Class

    Public Class Sdc
        ''' <summary>
        ''' Stresses at the point (x, y) of a hollow circular section (outer diameter de, inner di,
        ''' centred at the origin) under the normal force nz, bending moments mx, my, shears tx, ty and
        ''' torque mt. sig = nz/A + mx·y/I - my·x/I; tau along the ring = 2·(t·tangent)/A + mt·r/Ip.
        ''' </summary>
        Public Shared Sub CalcolaTauSigSezCircolareCava(ByVal de As Double, ByVal di As Double, ByVal x As Double, ByVal y As Double,
                                                        ByVal nz As Double, ByVal mx As Double, ByVal my As Double,
                                                        ByVal tx As Double, ByVal ty As Double, ByVal mt As Double,
                                                        ByRef sig As Double, ByRef tau As Double)
            Dim a As Double = G2d.AreaCorona(di, de)
            Dim j As Double = G2d.MomJCorona(di, de)
            sig = 0 : tau = 0
            If a <= 0 OrElse j <= 0 Then Return
            sig = nz / a + mx * y / j - my * x / j
            Dim r As Double = Math.Sqrt(x * x + y * y)
            If r > 0 Then
                Dim tt As Double = 2.0 * (-tx * y / r + ty * x / r) / a
                tau = tt + mt * r / (2.0 * j)
            End If
        End Sub
        ''' <summary>Von Mises equivalent stress of the plane state (sx, sy, txy).</summary>
        Public Shared Function SigmaId(ByVal sx As Double, ByVal sy As Double, ByVal txy As Double) As Double
            Return Math.Sqrt(sx * sx + sy * sy - sx * sy + 3.0 * txy * txy)
        End Function
    End Class
End Namespace
