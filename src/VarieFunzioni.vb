Module VarieFunzioni
    '*******************************************************************************
    ' Function to compute the length of a plane segment, with points coords. known 
    '*******************************************************************************
    Function Lunghezza_Segmento_Piano_(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Return Math.Sqrt((x1 - x2) * (x1 - x2) + (y1 - y2) * (y1 - y2))
    End Function
    ''Perform the test that a point is inside (at top DX returns 1) o at left/bot edge (Sx returns 2) of the profile (-)
    Function RegionMember_(ByVal xPt As Double, _
                        ByVal yPt As Double, _
                        ByVal nLineReg As Integer, _
                        ByVal XLReg() As Double, _
                        ByVal YLReg() As Double) As Integer
        ' Initialize the number of intersections.
        Dim xLeft As Double, Dx As Double, Dy As Double
        Dim nHits As Integer
        Dim ContEsdx As Integer
        Dim nMember As Integer
        Dim X1 As Double, Y1 As Double, X2 As Double, Y2 As Double
        Dim JI As Integer, nSecondLine As Integer, nFirstLine As Integer

        ' Ray test on a closed profile whose vertices sit at indices 1 to nLineReg; index 0 is
        ' never read and the last vertex joins back to the first. The result is 2 as soon as the
        ' point lies on an edge within 1e-6. Otherwise it is 1 for an odd number of crossings with
        ' x beyond xPt and 0 for an even number. With nLineReg of 0 the loop never runs and the
        ' result is 0.
        nHits = 0
        nMember = 1
        ' ContEsdx holds a pending vertex hit: 0 for none, 1 when the last edge that met the ray
        ' at a vertex lies above it, -1 when below.
        ContEsdx = 0

        'Perform the test for each line in Profile.'
        For JI = 1 To nLineReg

            X1 = XLReg(JI)
            Y1 = YLReg(JI)
            If JI = nLineReg Then
                X2 = XLReg(1)
                Y2 = YLReg(1)
            Else
                X2 = XLReg(JI + 1)
                Y2 = YLReg(JI + 1)
            End If
            Dx = Math.Abs(X1 - X2)
            Dy = Math.Abs(Y1 - Y2)

            ' Only sloped edges can cross the ray. Horizontal ones are only checked for containing
            ' the point, and they leave ContEsdx untouched, so a pending vertex hit pairs with the
            ' next sloped edge.
            If Math.Abs(Y2 - Y1) > (0.000001) Then
                ' When yPt matches an endpoint, that endpoint's x is taken directly instead of
                ' interpolated, so the vertex tests below compare against the exact coordinate.
                If (Math.Abs(yPt - Y1) > 0.000001) And (Math.Abs(yPt - Y2) > 0.000001) Then
                    xLeft = ((yPt - Y1) / (Y2 - Y1)) * (X2 - X1) + X1 'the intersection to the left hand
                ElseIf (Math.Abs(yPt - Y1) <= 0.000001) Then
                    xLeft = X1
                ElseIf (Math.Abs(yPt - Y2) <= 0.000001) Then
                    xLeft = X2
                End If

                ' The crossing counts only if it lies within the edge's x and y extents, each
                ' widened by 1e-6.
                If (((Math.Abs(X1 - xLeft) - Dx) <= 0.000001) And ((Math.Abs(X2 - xLeft) - Dx) <= 0.000001)) And _
                (((Math.Abs(Y1 - yPt) - Dy) <= 0.000001) And ((Math.Abs(Y2 - yPt) - Dy) <= 0.000001)) Then 'intersection on the edge
                    ' Only crossings at least 1e-6 beyond xPt in the +x direction are counted.
                    If xLeft >= xPt + 0.000001 Then 'the intersection is at left, otherwise at right

                        ' A crossing at a vertex is met by both edges that share it. The first hit
                        ' counts once and records its side. The second adds a hit only if its edge
                        ' is on the same side, so a vertex where the profile only touches the ray
                        ' gives 2 hits and one it passes through gives 1.
                        If ((Math.Abs(xLeft - X1) < 0.000001) And (Math.Abs(yPt - Y1) < 0.000001)) _
                        Or ((Math.Abs(xLeft - X2) < 0.000001) And (Math.Abs(yPt - Y2) < 0.000001)) Then 'to avoid the recount on the point

                            If ContEsdx = 0 Then 'Ok case before otherwise new case nCont=0
                                nHits = nHits + 1
                                If ((Y2 + Y1) / 2.0 - yPt) > 0 Then 'vertical position of the segment center
                                    ContEsdx = 1 'ok
                                Else
                                    ContEsdx = -1 'not ok
                                End If
                            ElseIf ContEsdx = 1 Then
                                If ((Y2 + Y1) / 2.0 - yPt) > 0 Then
                                    nHits = nHits + 1
                                    ContEsdx = 0
                                Else
                                    ContEsdx = 0
                                End If
                            ElseIf ContEsdx = -1 Then
                                If ((Y2 + Y1) / 2.0 - yPt) > 0 Then
                                    ContEsdx = 0
                                Else
                                    nHits = nHits + 1
                                    ContEsdx = 0
                                End If
                            End If
                        Else
                            nHits = nHits + 1
                            ContEsdx = 0
                        End If

                    Else
                        ' A crossing within 1e-6 of xPt means the point lies on this edge.
                        If Math.Abs(xLeft - xPt) < 0.000001 Then 'point of the edge
                            nMember = 2
                            GoTo EndFunctionPA
                        End If
                    End If

                End If

            Else

                If (Math.Abs(yPt - Y1) < 0.000001) And ((Math.Abs(X1 - xPt) - Dx) <= 0.000001) And ((Math.Abs(X2 - xPt) - Dx) <= 0.000001) Then 'point on horizontal edge
                    nMember = 2
                    GoTo EndFunctionPA
                End If
            End If

            ' The state after the first edge is kept because its vertex shared with the last edge
            ' can only be settled after the loop.
            If JI = 1 Then nFirstLine = ContEsdx

        Next

        ' Pending hits left by the first and last edges on opposite sides of the ray are one
        ' pass-through at the closing vertex that was counted twice, so one hit is removed.
        If nFirstLine * ContEsdx = -1 Then
            nHits = nHits - 1
        End If

        ' An even count means outside. A convex profile crossed once beyond the point gives 1 hit,
        ' so nMember stays 1.
        If Int(nHits / 2) = (nHits / 2) Then nMember = 0

EndFunctionPA:

        Return nMember

    End Function
    '*******************************************************************************
    ' Subroutine di calcolo vettore raggio di calcolo,
    ' assi e aperture di disegno e punti minimo e massimo per i tubi 
    '*******************************************************************************
    Sub dati_arco(ByVal dismaxarc As Double, ByVal sudmaxarc As Integer, ByVal sudminarc As Integer, _
                  ByVal z0 As Double, ByVal y0 As Double, ByVal z1 As Double, ByVal y1 As Double, _
                  ByVal raggio As Double, ByRef zc As Double, ByRef yc As Double, ByRef a0 As Double, _
                  ByRef a1 As Double, ByRef aini As Double, ByRef aset As Double, ByRef nset As Integer)

        'aset = apertura angolare in radianti, nset = suddivisione negl. archi
        Dim A As Double, nRay As Integer
        ' Finds the centre (zc, yc) of the arc of radius raggio through (z0,y0) and (z1,y1), the
        ' angles a0 and a1 of the endpoints seen from the centre, and nset steps of aset radians
        ' starting at aini. Both signs of raggio sweep from (z0,y0) to (z1,y1): positive steps
        ' clockwise, and negative puts the centre on the other side and steps counterclockwise.
        Dim vett1(2) As Double, vett2(2) As Double
        ' inizializza dati errati
        If Math.Abs(raggio) < 0.000001 Then
            ' A radius within 1e-6 of zero only zeroes nset, and every other output keeps the
            ' value passed in.
            nset = 0
            Exit Sub
        End If
        ' The points and raggio are ByVal, so the swap and the sign change stay local to this
        ' call.
        If raggio < 0 Then
            nRay = 0
            raggio = -raggio
            A = z0
            z0 = z1
            z1 = A
            A = y0
            y0 = y1
            y1 = A
        Else
            nRay = 1
        End If
        'vettore congiungente punti
        vettore_da_segmento(z0, y0, z1, y1, vett1)
        'mezzo vettore
        A = Lunghezza_Segmento_Piano_(z0, y0, z1, y1) / 2.0
        ' vett1 becomes the half chord, so z0 plus vett1 is the chord midpoint.
        Call fissa_lunghezza_vettore(vett1, A, 0)
        'vettore ortogonale con verso opposto al punto di calcolo
        Call vettoreortogonale(vett1, vett2)
        ' A counterclockwise normal reversed is the clockwise normal, which puts the centre to the
        ' right of the direction from z0 to z1.
        Call invertiversovettore(vett2)
        'S'è sbagliato su "RayCalc" 4/7/01
        A = Math.Sqrt(Math.Abs(raggio * raggio - A * A))
        Call fissa_lunghezza_vettore(vett2, A, 0)
        'calcola punto centrale
        zc = z0 + vett1(0)
        yc = y0 + vett1(1)
        zc = zc + vett2(0)
        yc = yc + vett2(1)
        'imposta vettori angolo iniziale e finale
        vettore_da_segmento(zc, yc, z1, y1, vett1)
        vettore_da_segmento(zc, yc, z0, y0, vett2)
        'calcola angolo iniziale e finale
        a0 = angolo_vettore_(vett1)
        a1 = angolo_vettore_(vett2)
        'apertura massima per suddivisione
        A = dismaxarc / Math.Abs(raggio)
        aset = a1 - a0 'apertura
        ' a0 and a1 each lie in [0, 2pi), so one wrap brings the aperture into [0, 2pi).
        If aset < 0 Then
            aset = aset + 2 * Math.PI
        End If
        ' CInt rounds to nearest, ties to even, not down. For example, points (0,0) and (2,0) with
        ' raggio 1.4142 give centre (1,-1), a0 = pi/4, a1 = 3pi/4 and aperture pi/2. With
        ' dismaxarc 0.5, A = 0.3536 and 1.5708/0.3536 = 4.44 rounds to 4, so nset is 5 before
        ' clamping.
        nset = CInt(aset / A) + 1
        'se ci sono problemi di aperture fisse apertura e raggio
        If nset > sudmaxarc Then
            nset = sudmaxarc
        ElseIf nset < sudminarc Then
            nset = sudminarc
        End If
        ' imposta angolo iniziale e apertura
        If nRay = 1 Then
            aini = a1
            aset = -aset / nset
        Else
            aini = a0
            aset = aset / nset
        End If
    End Sub
    '*******************************************************************************
    ' Funzione per lattraversamento di un tronco da angoli 
    ' 
    ' nOut  = 1        vettore attraverso
    '       = 0        vettore non attraverso
    '*******************************************************************************
    Function vettore_interno_da_angoli_(ByVal a1 As Double, ByVal a2 As Double, _
                                                            ByVal Ai As Double) As Integer

        'Inizializzazioni
        vettore_interno_da_angoli_ = 0 'per default vettore esterno
        ' verifica escludendo gli estremi (saturati automaticamente)
        If (a2 >= a1) And (Ai < a2 + 0.000001) And (Ai > a1 - 0.000001) Then
            ' Returns 1 when Ai lies in the counterclockwise range from a1 to a2, with angles in
            ' 0..2pi as given by angolo_vettore_. Here both ends are included within 1e-6.
            vettore_interno_da_angoli_ = 1
        ElseIf (a2 < a1) Then
            ' When a2 < a1 the range wraps through zero and splits into [a1, 2pi] and [0, a2).
            ' Only a1, 0 and 2pi get the tolerance, and a2 itself is excluded.
            If (Ai < a2) And (Ai > -0.000001) Then
                vettore_interno_da_angoli_ = 1
            ElseIf (Ai > a1 - 0.000001) And (Ai < 2 * Math.PI + 0.000001) Then
                vettore_interno_da_angoli_ = 1
            End If
        End If
    End Function

    '*******************************************************************************
    ' Function to compute the angle from two vector (versorial or not) 
    ' NB angolo(V2) - angolo(V1)
    '*******************************************************************************
    Function angolo_travettori_(ByVal u() As Double, ByVal v() As Double) As Double
        ' This is the counterclockwise angle from u to v, in [0, 2pi). For example, u = (1,0) and
        ' v = (0,1) give pi/2, and swapping them gives 3pi/2.
        angolo_travettori_ = angolo_vettore_(v) - angolo_vettore_(u)
        If (angolo_travettori_ < 0) Then angolo_travettori_ = angolo_travettori_ + 2 * Math.PI
    End Function


    '*******************************************************************************
    ' Function  that returns the angle, in radiants, of a given vector
    ' 2D vector
    '*******************************************************************************
    Function angolo_vettore_(ByVal v() As Double) As Double

        ' The result is in [0, 2pi). A near-zero x takes this branch, and a zero vector gets
        ' 3pi/2.
        If (Math.Abs(v(0)) < 0.000001) Then
            If v(1) > 0 Then
                angolo_vettore_ = Math.PI / 2
            Else
                angolo_vettore_ = 3 * Math.PI / 2
            End If
        Else
            angolo_vettore_ = Math.Atan(v(1) / v(0))
            ' Atan only covers -pi/2..pi/2. For example, (-1,-1) gives pi/4 + pi = 5pi/4 and
            ' (1,-1) gives -pi/4 + 2pi = 7pi/4.
            If (v(0) < 0) Then
                angolo_vettore_ = angolo_vettore_ + Math.PI
            ElseIf (v(1) < 0) Then
                angolo_vettore_ = angolo_vettore_ + 2 * Math.PI
            End If
        End If

    End Function
    '*******************************************************************************
    ' Function to compute the length, (the norm) of a vector
    '*******************************************************************************
    Function vettore_calcola_lunghezza_(ByVal t() As Double) As Double
        vettore_calcola_lunghezza_ = Math.Sqrt(t(1) * t(1) + t(0) * t(0))
    End Function

    '*******************************************************************************
    ' Subroutine that returns the vector lengthed as delivered
    '*******************************************************************************
    Sub fissa_lunghezza_vettore(ByVal t() As Double, ByVal lungh As Double, ByRef ritorno As Integer)

        'Variable declaration 
        Dim mod1 As Double
        ' Arrays are references, so the caller's vector is scaled in place. A length under 1e-6 is
        ' zeroed with ritorno 0 instead of being divided by. A negative lungh reverses the
        ' direction.
        mod1 = modulo_vettore_(t)
        If Math.Abs(mod1) < 0.000001 Then
            t(0) = 0
            t(1) = 0
            ritorno = 0
        Else
            ritorno = 1
            mod1 = lungh / mod1
            t(0) = t(0) * mod1
            t(1) = t(1) * mod1
        End If

    End Sub
    '*******************************************************************************
    ' Subroutine dest=ori with vector or not lengthing as required 
    '*******************************************************************************
    Sub copia_vettore_e_fissa_lunghezza(ByVal ori() As Double, ByVal dest() As Double, _
                ByVal risclala As Integer, ByVal lungh As Double, ByRef ritorno As Integer)
        dest(0) = ori(0)
        dest(1) = ori(1)
        ritorno = 1
        If risclala = 1 Then
            Call fissa_lunghezza_vettore(dest, lungh, ritorno)
        End If
    End Sub

    '*******************************************************************************
    ' subroutine to compute the counter vector
    '*******************************************************************************
    Sub invertiversovettore(ByVal t() As Double)
        t(0) = -t(0)
        t(1) = -t(1)
    End Sub

    '*******************************************************************************
    ' Function that compute and return the vector modulus
    ' 2D vector
    '*******************************************************************************
    Function modulo_vettore_(ByVal t() As Double) As Double
        modulo_vettore_ = Math.Sqrt(t(0) * t(0) + t(1) * t(1))
    End Function

    '*******************************************************************************
    ' Subroutine calculate final point coord. from given point and given vector
    '*******************************************************************************
    Sub puntopiuvettore(ByVal z0 As Double, _
                                   ByVal y0 As Double, _
                                   ByRef z1 As Double, _
                                   ByRef y1 As Double, _
                                   ByVal v() As Double)
        z1 = z0 + v(0)
        y1 = y0 + v(1)
    End Sub

    '*******************************************************************************
    ' Function for that determine the position of a vector with respect to the other
    '*******************************************************************************
    Function segno_prodotto_vettoriale(ByVal u() As Double, ByVal w() As Double) As Integer
        'Variable declaration 
        Dim Z As Double
        ' Z is the z component of u x w, and its sign is reversed on return: 1 when w turns
        ' clockwise from u, -1 when counterclockwise, 0 when parallel within 1e-6. For example, u
        ' = (1,0) and w = (0,1) give Z = 1 and a result of -1.
        Z = u(0) * w(1) - u(1) * w(0)
        If Math.Abs(Z) < 0.000001 Then
            segno_prodotto_vettoriale = 0
        ElseIf Z < 0 Then
            segno_prodotto_vettoriale = 1
        Else
            segno_prodotto_vettoriale = -1
        End If
    End Function

    '*******************************************************************************
    ' Subroutine to compute the sum of vectors (z,y same ref.)
    '*******************************************************************************
    Sub somma_vettori(ByVal u() As Double, ByVal v() As Double, ByVal t() As Double)
        t(0) = u(0) + v(0)
        t(1) = u(1) + v(1)
    End Sub
    '*******************************************************************************
    ' Subroutine to compute one vector from the angle
    '*******************************************************************************
    Sub vettore_da_angolo(ByVal Modulo As Double, ByVal ang As Double, ByVal v() As Double)
        v(0) = Modulo * Math.Cos(ang)
        v(1) = Modulo * Math.Sin(ang)
    End Sub

    '*******************************************************************************
    ' Subr. to compute the vector given ending point and starting point
    '*******************************************************************************
    Sub vettore_da_segmento(ByVal z0 As Double, _
                            ByVal y0 As Double, _
                            ByVal z1 As Double, _
                            ByVal y1 As Double, _
                            ByVal v() As Double)
        v(0) = z1 - z0
        v(1) = y1 - y0
    End Sub

    '*******************************************************************************
    ' Subroutine that compute and return a versor from two given points
    '*******************************************************************************
    Sub versore_da_segmento(ByVal z0 As Double, _
                            ByVal y0 As Double, _
                            ByVal z1 As Double, _
                            ByVal y1 As Double, _
                            ByVal v() As Double, Optional ByRef ritorno As Integer = 0)
        v(0) = z1 - z0
        v(1) = y1 - y0
        ' Coincident points give a zero vector and ritorno 0.
        fissa_lunghezza_vettore(v, 1, ritorno)
    End Sub

    '*******************************************************************************
    ' Subroutine that compute and return a vector counterclockwise ortogonal 
    ' to the given one
    '*******************************************************************************
    Sub vettoreortogonale(ByVal v() As Double, ByVal t() As Double)
        ' Rotates 90 degrees counterclockwise, so (1,0) becomes (0,1). t must be a different array
        ' from v, or the next line would read the element just overwritten.
        t(0) = -v(1)
        t(1) = v(0)
    End Sub

    '*******************************************************************************
    ' Function that compute and returns the scalar product
    ' 2D and 3D vectors
    '*******************************************************************************
    Function prodottoscalare_(ByVal u() As Double, ByVal v() As Double) As Double
        prodottoscalare_ = u(0) * v(0) + u(1) * v(1)
    End Function

    '*******************************************************************************
    ' Subroutine that compute and returns the cross product 
    '*******************************************************************************
    Sub prodottovettoriale_(ByVal u() As Double, ByVal v() As Double, ByVal p() As Double)
        ' All three arrays need three elements, and p must differ from u and v so that no input is
        ' overwritten partway through.
        p(0) = u(1) * v(2) - u(2) * v(1)
        p(1) = u(2) * v(0) - u(0) * v(2)
        p(2) = u(0) * v(1) - u(1) * v(0)
    End Sub

    '*******************************************************************************
    ' Subroutine to compute 3D vector versor
    '*******************************************************************************
    Sub versoredavettore3d(ByVal p() As Double)
        Dim pMod As Double
        Dim pMod3d As Double
        ' A zero vector makes pMod3d zero and every component NaN.
        pMod = Math.Sqrt(p(0) ^ 2 + p(1) ^ 2)
        pMod3d = Math.Sqrt(pMod ^ 2 + p(2) ^ 2)
        p(0) = p(0) / pMod3d
        p(1) = p(1) / pMod3d
        p(2) = p(2) / pMod3d
    End Sub

    '******************************************************************************
    'perform a linear interpolation when x1 and x2 are the steel width value, y1 and
    'y2 are relevant yeld stress values and xp is the actual steel width, actually checked from the inner code.
    '******************************************************************************
    Function interpola_valore_linearmente(ByVal x1 As Double, ByVal x2 As Double, ByVal y1 As Double, ByVal y2 As Double, ByVal xp As Double) As Double
        ' Equal abscissae would divide by zero, so the mean of y1 and y2 is returned instead.
        If Math.Abs(x1 - x2) < 0.000001 Then
            interpola_valore_linearmente = (y1 + y2) / 2
        Else
            ' An xp outside x1..x2 extrapolates along the same line. For example, x1 = 0, x2 = 10,
            ' y1 = 100, y2 = 200 and xp = 2.5 give 125.
            interpola_valore_linearmente = (y1 * (x2 - xp) + y2 * (xp - x1)) / (x2 - x1)
        End If
    End Function
End Module
