' Models a circle as a centre xPoint plus a radius R and supplies the geometry a drawing program
' needs for it: intersections with a line segment or another circle, points sampled around the
' outline, distance and nearest-point queries, angle and point conversion, and moving, rotating,
' mirroring and scaling. Transforms are handed to the centre point, and only SetScale also changes
' R. Offset and ToPolyline build new shapes that copy Layer, and DrawMe passes the circle to a
' late-bound drawing object and keeps the ID it returns.
Imports System.Math
Public Class xCircle
    Inherits xShape
    Public Sub New(Optional ByVal Cp_X As Double = 0, Optional ByVal Cp_Y As Double = 0, Optional ByVal R_ As Double = 0)
        MyBase.New(1000000, "0", "Circle", "")
        Me.Cp = New xPoint(Cp_X, Cp_Y)
        Me.R = R_
    End Sub
    Private _Cp As xPoint
    Public Property Cp() As xPoint
        Get
            Return _Cp
        End Get
        Set(ByVal value As xPoint)
            _Cp = value
        End Set
    End Property
    Private _R As Double
    Public Property R() As Double
        Get
            Return _R
        End Get
        Set(ByVal value As Double)
            _R = value
        End Set
    End Property
    ''' <summary>
    ''' Returns zero, one or two xPoint objects where the circle meets segment Aline. Vertical and
    ''' horizontal segments (within 1e-8) are solved directly, and others as a quadratic in x. A
    ''' candidate is kept only if its distance to each endpoint is at most the segment length, which
    ''' for a point on the line means it lies between the endpoints.
    ''' </summary>
    Public Function IntersAline(ByVal Aline As xLine) As ArrayList
        Dim Rst As New ArrayList
        ' Runtime errors do not propagate; execution resumes at the next statement and the points
        ' gathered so far are returned.
        On Error Resume Next
        Dim A, B, C, D, Y As Double
        ' Vertical segment: x is fixed, so y = Cy ± sqrt(R² − (x − Cx)²). With centre (0,0), R = 5
        ' and a segment from (3,−10) to (3,10) this gives (3,4) and (3,−4), both within length 20.
        If Abs(Aline.Sp.X - Aline.Ep.X) < 0.00000001 Then
            If Aline.Sp.X > Me.Cp.X - Me.R And Aline.Sp.X < Me.Cp.X + Me.R Then
                Dim Cp As New xPoint
                Cp.X = Aline.Sp.X
                Cp.Y = Me.Cp.Y + Sqrt(Me.R ^ 2 - (Cp.X - Me.Cp.X) ^ 2)
                If Cp.Distance(Aline.Sp) <= Aline.Length And Cp.Distance(Aline.Ep) <= Aline.Length Then
                    Rst.Add(New xPoint(Cp.X, Cp.Y))
                End If
                Cp.Y = Me.Cp.Y - Sqrt(Me.R ^ 2 - (Cp.X - Me.Cp.X) ^ 2)
                If Cp.Distance(Aline.Sp) <= Aline.Length And Cp.Distance(Aline.Ep) <= Aline.Length Then
                    Rst.Add(New xPoint(Cp.X, Cp.Y))
                End If
            ElseIf Aline.Sp.X = Me.Cp.X - Me.R Or Aline.Sp.X = Me.Cp.X + Me.R Then
                Dim Cp As New xPoint
                Cp.X = Aline.Sp.X
                Cp.Y = Me.Cp.Y
                If Cp.Distance(Aline.Sp) <= Aline.Length And Cp.Distance(Aline.Ep) <= Aline.Length Then
                    Rst = New ArrayList
                    Rst.Add(New xPoint(Cp.X, Cp.Y))
                End If
            End If
        ElseIf Abs(Aline.Sp.Y - Aline.Ep.Y) < 0.00000001 Then
            ' Horizontal segment mirrors the vertical case with x = Cx ± sqrt(R² − (y − Cy)²).
            If Aline.Sp.Y > Me.Cp.Y - Me.R And Aline.Sp.Y < Me.Cp.Y + Me.R Then
                Dim Cp As New xPoint
                Cp.Y = Aline.Sp.Y
                Cp.X = Me.Cp.X + Sqrt(Me.R ^ 2 - (Cp.Y - Me.Cp.Y) ^ 2)

                If Cp.Distance(Aline.Sp) <= Aline.Length And Cp.Distance(Aline.Ep) <= Aline.Length Then
                    Rst = New ArrayList
                    Rst.Add(New xPoint(Cp.X, Cp.Y))
                End If

                Cp = New xPoint
                Cp.Y = Aline.Sp.Y
                Cp.X = Me.Cp.X - Sqrt(Me.R ^ 2 - (Cp.Y - Me.Cp.Y) ^ 2)

                If Cp.Distance(Aline.Sp) <= Aline.Length And Cp.Distance(Aline.Ep) <= Aline.Length Then
                    Rst.Add(New xPoint(Cp.X, Cp.Y))
                End If
            ElseIf Aline.Sp.Y = Me.Cp.Y - Me.R Or Aline.Sp.Y = Me.Cp.Y + Me.R Then
                Dim Cp As New xPoint
                Cp.X = Me.Cp.X
                Cp.Y = Aline.Sp.Y
                If Cp.Distance(Aline.Sp) <= Aline.Length And Cp.Distance(Aline.Ep) <= Aline.Length Then
                    Rst = New ArrayList
                    Rst.Add(New xPoint(Cp.X, Cp.Y))
                End If
            End If
        Else
            ' A, filled by GetAB, is used as the slope in y = A(x − Sp.X) + Sp.Y. Substituting
            ' into the circle equation gives B·x² + C·x + D = 0.
            Aline.GetAB(A, Y)
            B = A ^ 2 + 1
            C = 2 * A * (Aline.Sp.Y - A * Aline.Sp.X) - 2 * Me.Cp.X - 2 * A * Me.Cp.Y
            D = Me.Cp.X ^ 2 + (Aline.Sp.Y - A * Aline.Sp.X) ^ 2 - 2 * Me.Cp.Y * (Aline.Sp.Y - A * Aline.Sp.X) + Me.Cp.Y ^ 2 - Me.R ^ 2

            ' Two roots: with centre (0,0), R = 5 and the line y = x, B = 2, C = 0, D = −25, and
            ' the discriminant is 200, so x = ±3.536 with y equal to x.
            If (C ^ 2 - 4 * B * D) > 0 Then
                If B = 0 Then
                    Dim Cp As New xPoint
                    Cp.X = (D * (-1)) / C
                    Cp.Y = A * (Cp.X - Aline.Sp.X) + Aline.Sp.Y
                    If Cp.Distance(Aline.Sp) <= Aline.Length And Cp.Distance(Aline.Ep) <= Aline.Length Then
                        Rst = New ArrayList
                        Rst.Add(New xPoint(Cp.X, Cp.Y))
                    End If
                Else
                    Dim Cp As New xPoint
                    Cp.X = ((C * (-1)) + Sqrt(C ^ 2 - 4 * B * D)) / (2 * B)
                    Cp.Y = A * (Cp.X - Aline.Sp.X) + Aline.Sp.Y
                    If Cp.Distance(Aline.Sp) <= Aline.Length And Cp.Distance(Aline.Ep) <= Aline.Length Then
                        Rst = New ArrayList
                        Rst.Add(New xPoint(Cp.X, Cp.Y))
                    End If

                    Cp = New xPoint
                    Cp.X = ((C * (-1)) - Sqrt(C ^ 2 - 4 * B * D)) / (2 * B)
                    Cp.Y = A * (Cp.X - Aline.Sp.X) + Aline.Sp.Y
                    If Cp.Distance(Aline.Sp) <= Aline.Length And Cp.Distance(Aline.Ep) <= Aline.Length Then
                        Rst.Add(New xPoint(Cp.X, Cp.Y))
                    End If
                End If
            Else
                ' A zero discriminant means the line touches the circle, giving the single root x
                ' = −C / 2B.
                If (C ^ 2 - 4 * B * D) = 0 Then
                    If A <> 0 Then
                        Dim Cp As New xPoint
                        Cp.X = (C * (-1)) / (2 * B)
                        Cp.Y = A * (Cp.X - Aline.Sp.X) + Aline.Sp.Y
                        If Cp.Distance(Aline.Sp) <= Aline.Length And Cp.Distance(Aline.Ep) <= Aline.Length Then
                            Rst = New ArrayList
                            Rst.Add(New xPoint(Cp.X, Cp.Y))
                        End If
                    End If
                End If
            End If
        End If
        Return Rst
    End Function
    ''' <summary>
    ''' Returns the intersection points of two circles from the distance D between their centres:
    ''' none when they are apart or one lies inside the other, one for an external or internal
    ''' tangency, otherwise two.
    ''' </summary>
    Public Function IntersAcircle(ByVal Acircle As xCircle) As ArrayList

        Dim Aa, D, Hh, H As Double
        Dim Tpoint As xPoint
        Dim Rst As New ArrayList
        D = Me.Cp.Distance(Acircle.Cp)
        If D > Me.R + Acircle.R Or D < Abs(Me.R - Acircle.R) Then
            Return Rst
        ElseIf D = Me.R + Acircle.R Then
            Rst = New ArrayList

            Rst.Add(New xPoint(Me.Cp.X, Me.Cp.Y).Polar((New xPoint(Me.Cp.X, Me.Cp.Y)).GetAngle(New xPoint(Acircle.Cp.X, Acircle.Cp.Y)), Me.R))
            Return Rst
        ElseIf D = Me.R - Acircle.R And D <> 0 Then
            Rst = New ArrayList
            Rst.Add((New xPoint(Cp.X, Cp.Y).Polar((New xPoint(Me.Cp.X, Me.Cp.Y).GetAngle(New xPoint(Acircle.Cp.X, Acircle.Cp.Y))), Me.R)))
            Return Rst
        ElseIf D = Acircle.R - Me.R And D <> 0 Then
            Rst = New ArrayList
            Rst.Add((New xPoint(Me.Cp.X, Me.Cp.Y).Polar(((New xPoint(Me.Cp.X, Me.Cp.Y).GetAngle(New xPoint(Acircle.Cp.X, Acircle.Cp.Y)) + PI)), Me.R)))
            Return Rst
        Else
            ' Hh is the distance from this centre to the common chord along the centre line, and H
            ' is half the chord length. For centres 6 apart with both radii 5, Hh = 3 and H = 4,
            ' so the points sit 3 along the centre line and 4 to each side.
            Hh = (D ^ 2 + Me.R ^ 2 - Acircle.R ^ 2) / (2 * D)
            H = Sqrt(Me.R ^ 2 - Hh ^ 2)
            Aa = Me.Cp.GetAngle(Acircle.Cp)
            Tpoint = Me.Cp.Polar(Aa, Hh)
            '点1
            Rst = New ArrayList
            Rst.Add(Tpoint.Polar(Aa + PI / 2, H))
            Rst.Add(Tpoint.Polar(Aa - PI / 2, H))
            Return Rst
        End If

    End Function
    ''' <summary>
    ''' Samples the outline at equal angle steps of 2π/Num. The array has Num + 1 slots (0 to Num),
    ''' and whether the loop reaches exactly 2π depends on the rounding of the summed steps.
    ''' </summary>
    Public Function Getdfpoint(ByVal Num As Long) As xPoint()
        Dim Piece As Double = PI * 2 / Num
        Dim Spoint(Num) As xPoint
        Dim N As Long
        N = 0
        Dim Ang As Double
        For Ang = 0 To PI * 2 Step Piece
            Spoint(N) = Cp.Polar(Ang, Me.R)
            N += 1
        Next
        Return Spoint
    End Function
    Public Function GetMZX(Optional ByVal Finess As Double = 0.5) As ArrayList
        Dim Rst As New ArrayList
        ' Finess is the allowed gap between outline and sampled polygon; Angi satisfies cos(Angi)
        ' = (R − Finess)/R, and Max keeps Acos defined when Finess exceeds 2R. With R = 10 and
        ' Finess 0.5, Angi ≈ 0.3176, N = 19 and the step becomes 2π/19.
        Dim Angi As Double = Acos(Max(-1.0, (R - Finess) / R))
        Dim Total As Double = PI * 2
        Dim N As Long = Int(Total / Angi)
        ' At least three points are produced, even for a zero radius, where the ratio is clamped
        ' to −1.
        If N < 3 Then N = 3
        Angi = Total / N
        Dim Ang As Double
        For Ang = 0 To PI * 2 Step Angi
            Rst.Add(Cp.Polar(Ang, R))
        Next
        Return Rst
    End Function
    ''' <summary>
    ''' Distance from Ap to the outline: with R = 5, points 8 or 2 from the centre both give 3.
    ''' </summary>
    Public Function GetPtoMeDis(ByVal Ap As xPoint) As Double
        Dim Dis As Double = Cp.Distance(Ap)
        Return Abs(R - Dis)
    End Function
    ''' <summary>
    ''' Nearest outline point, found by going R from the centre toward Ap.
    ''' </summary>
    Public Function GetPtoMePer(ByVal Ap As xPoint) As xPoint
        Dim Dis As Double = Cp.Distance(Ap)
        Dim Ang As Double = Cp.GetAngle(Ap)
        Return Cp.Polar(Ang, R)
    End Function
    Public Sub Move(ByRef Spoint As xPoint, ByRef Epoint As xPoint)

        Me.Cp.Move(Spoint, Epoint)
    End Sub
    ''' <summary>
    ''' Returns a new circle whose radius is grown by Dis, or shrunk when Dis is negative; this
    ''' circle is unchanged.
    ''' </summary>
    Public Function Offset(Optional ByVal Dis As Double = 0) As xCircle
        Offset = New xCircle(Me.Cp.X, Me.Cp.Y, Me.R)
        Offset.R = Offset.R + Dis
        Offset.Layer = Me.Layer
    End Function

    Public Sub Rotation(ByRef Bp As xPoint, ByVal Ang As Double)

        Me.Cp.Rotation(Bp, Ang)
    End Sub

    Public Sub SetMir(ByRef Bp As xPoint)

        Me.Cp.SetMir(Bp)
    End Sub

    ''' <summary>
    ''' Scaling about Bp moves the centre and multiplies the radius by the same factor.
    ''' </summary>
    Public Sub SetScale(ByRef Bp As xPoint, ByVal Sc As Double)

        Me.Cp.SetScale(Bp, Sc)
        Me.R = Me.R * Sc
    End Sub
    Public Function Length() As Double
        Return 2 * PI * Me.R
    End Function
    Public Function GetArea() As Double
        Return (Me.R * Me.R * PI)
    End Function
    ''' <summary>
    ''' Builds a closed polyline of two half-circle arcs with bulge 1.0 each, from the rightmost
    ''' point to the leftmost and back. Polar is applied to fresh copies of Cp, never to the centre
    ''' itself.
    ''' </summary>
    Public Function ToPolyline() As xPolyline
        Dim Bulges As New ArrayList
        Bulges.Add(1.0)
        Bulges.Add(1.0)
        Dim Cps, Spoint As xPoint
        Dim Points As New ArrayList
        Spoint = New xPoint(Me.Cp).Polar(0, Me.R)
        Points.Add(Spoint)
        Cps = New xPoint(Me.Cp).Polar(PI, Me.R)
        Points.Add(Cps)
        ' The closing vertex is a separate copy of the first point, so the two vertices are
        ' distinct objects.
        Spoint = New xPoint(Spoint)
        Points.Add(Spoint)
        ToPolyline = New xPolyline(Points, Bulges, 0)
        ToPolyline.Closed = True
        ToPolyline.Layer = Me.Layer
    End Function
    ''' <summary>
    ''' Axis-aligned bounding box, returned as two new points through the ByRef arguments.
    ''' </summary>
    Public Sub GetMaxpAndMinp(ByRef Maxp As xPoint, ByRef Minp As xPoint)
        Minp = New xPoint
        Maxp = New xPoint
        Minp.X = Me.Cp.X - Me.R
        Minp.Y = Me.Cp.Y - Me.R
        Maxp.X = Me.Cp.X + Me.R
        Maxp.Y = Me.Cp.Y + Me.R
    End Sub

    ''' <summary>
    ''' Sets the layer, creates the circle, stores the returned ID on the shape and tags it with the
    ''' layer. After an exception the message is shown and the function returns 0.
    ''' </summary>
    Public Function DrawMe(ByRef DrawBox As Object) As Long
        Try
            DrawBox.SetCurrentLayer(Me.Layer)
            Me.ID = DrawBox.CreateCircle(Me.Cp.X, Me.Cp.Y, Me.R)
            DrawBox.SetString(Me.ID, -310, Me.Layer)
            Return (Me.ID)
        Catch Ex As Exception
            MsgBox(Ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Every branch equals Cp + R·(cos Ang, sin Ang), and the exact-angle branches give axis points
    ''' without trig rounding. The Else branch also holds for negative angles or angles past 2π,
    ''' because cos(2π − Ang) = cos Ang and −sin(2π − Ang) = sin Ang.
    ''' </summary>
    Public Function AngToPoint(ByVal Ang As Double) As xPoint
        Dim N, M As Double
        If Ang = 0 Then
            N = (Me.Cp.X + Me.R)
            M = Me.Cp.Y
        ElseIf Ang > 0 And Ang < PI / 2 Then
            N = Me.Cp.X + Cos(Ang) * _R
            M = Me.Cp.Y + Sin(Ang) * _R
        ElseIf Ang = PI / 2 Then
            N = Me.Cp.X
            M = Me.Cp.Y + Me.R
        ElseIf Ang > PI / 2 And Ang < PI Then
            N = Me.Cp.X - Cos(PI - Ang) * Me.R
            M = Me.Cp.Y + Sin(PI - Ang) * Me.R
        ElseIf Ang = PI Then
            N = Me.Cp.X - Me.R
            M = Me.Cp.Y
        ElseIf Ang > PI And Ang < PI * 1.5 Then
            N = Me.Cp.X - Cos(Ang - PI) * Me.R
            M = Me.Cp.Y - Sin(Ang - PI) * Me.R
        ElseIf Ang = PI * 1.5 Then
            N = Me.Cp.X
            M = Me.Cp.Y - Me.R
        Else
            N = Me.Cp.X + Cos(PI * 2 - Ang) * Me.R
            M = Me.Cp.Y - Sin(PI * 2 - Ang) * Me.R
        End If
        Return New xPoint(N, M)
    End Function

    ''' <summary>
    ''' Inverse of AngToPoint, giving an angle in [0, 2π) from the quadrant of Np relative to the
    ''' centre. Asin(Br/R) assumes Np lies on the circle. With centre (0,0), R = 5 and Np (−3,4),
    ''' the result is π − asin(0.8) ≈ 2.214. The centre itself gives 0.
    ''' </summary>
    Public Function PointToAng(ByVal Np As xPoint) As Double
        Dim Ar, Br As Double
        Ar = Np.X - Me._Cp.X
        Br = Np.Y - Me._Cp.Y
        If Ar > 0 Then
            If Br = 0 Then
                PointToAng = 0
            ElseIf Br > 0 Then
                PointToAng = Asin(Br / Me.R)
            ElseIf Br < 0 Then
                PointToAng = PI * 2 - Asin(Abs(Br / Me.R))
            End If
        ElseIf Ar < 0 Then
            If Br = 0 Then
                PointToAng = PI
            ElseIf Br > 0 Then
                PointToAng = PI - Asin(Br / Me.R)
            ElseIf Br < 0 Then
                PointToAng = PI + Asin(Abs(Br / Me.R))
            End If
        ElseIf Ar = 0 Then
            If Br = 0 Then
                PointToAng = 0
            ElseIf Br > 0 Then
                PointToAng = PI / 2
            ElseIf Br < 0 Then
                PointToAng = PI * 1.5
            End If
        End If
    End Function
End Class
