''' <summary>
''' Plane geometry helpers for a polyline and polygon model built on xPoint, xLine and xArc, working
''' in X and Y only. Line intersection (Inters, Inters1) reports "no intersection" as the point
''' (−1e200, −1e200), which the centre finders and polygon tests check with X &gt; −1e200 Or Y &gt;
''' −1e200. Arcs are given either by start, end and a bulge-style value, turned into a centre, mid
''' point, tangent or full xArc, or by three points, whose centre comes from two perpendicular
''' bisectors passed to Inters. Polygons are ArrayLists or arrays of xPoint whose edges are
''' consecutive entries; they feed area, centroid, orientation and containment tests that build on
''' PsToMaxpMinp, Inters and the cross product ShiLiangChaJi. Setpointstopolyline fits arcs to a
''' sampled point list by repeated halving, and the module keeps no shared state.
''' </summary>
Public Module Graphic

    '----------------------------------------------------------------------------
    '  dblSet0toPi2 is used to   将角度变为Pi<2*Pi
    ' Rot : rotation in radians
    '----------------------------------------------------------------------------
    Public Function Set0toPi2(ByVal Rot As Double) As Double
        ' Steps the angle by whole turns until it lies in 0..2π; a value of exactly 2π is kept
        ' rather than mapped to 0. For example 7 becomes 7 − 2π ≈ 0.717 and −1 becomes ≈ 5.283.
        ' Each pass removes one turn, so the loop count grows with the size of the input.
        Set0toPi2 = Rot

        Do While (Set0toPi2 > 2 * Math.PI)
            Set0toPi2 = Set0toPi2 - 2 * Math.PI
        Loop

        Do While (Set0toPi2 < 0)
            Set0toPi2 = Set0toPi2 + 2 * Math.PI
        Loop
    End Function
    ''' <summary>
    ''' Like Set0toPi2 but with a 1e-15 slack at both ends, so a result just below 0 or just above
    ''' 2π from rounding is left alone instead of being moved by a full turn; for example −1e-16
    ''' stays −1e-16 rather than becoming about 2π.
    ''' </summary>
    Public Function SetAngtoPi2(ByVal Ang As Double) As Double
        Try
            Do While (Ang > 2 * Math.PI + 0.000000000000001)
                Ang = Ang - 2 * Math.PI
            Loop

            Do While (Ang < -0.000000000000001)
                Ang = Ang + 2 * Math.PI
            Loop
        Catch ex As Exception
        End Try

        Return Ang
    End Function
    '----------------------------------------------------------------------------
    ' get the angle between Center and AP
    ' Cp : center of the arc, if Td =0 ,no use
    ' Ap : point of on the arc
    ' Sp, Ep: start point and end point of the arc, if Td =0,they is the direcion
    '        of the angle 
    ' Td : Tan(theta),be used to know the curve dir
    '----------------------------------------------------------------------------
    Public Function PPTdAndApointToAng(ByVal Sp As xPoint,
                                        ByVal Ep As xPoint,
                                        ByVal Td As Double,
                                        ByVal Ap As xPoint) As Double
        ' With Td = 0 the segment is straight, so the result is just the direction from Sp to Ep
        ' and Ap is not used. Otherwise the radial angle from the arc centre to Ap is turned a
        ' quarter turn, +π/2 for positive Td and −π/2 for negative, giving the tangent direction
        ' at Ap with the sign of Td choosing which way. The result is not normalised with
        ' Set0toPi2.
        Dim Cp As xPoint
        Dim dblAng As Double

        If (Td = 0.0) Then
            dblAng = Sp.GetAngle(Ep)
        Else
            '
            'first ge the center of the arc
            '
            Cp = PPAndTdToCp(Sp, Ep, Td)

            '
            'second get the angle 
            '
            dblAng = Cp.GetAngle(Ap)

            '
            'third dir it 
            '
            If (Td > 0.0) Then
                dblAng = dblAng + Math.PI / 2
            Else
                dblAng = dblAng - Math.PI / 2
            End If
        End If
        Return dblAng
    End Function
    '----------------------------------------------------------------------------
    ' get the center of the arc
    ' Sp : start point of the arc
    ' Ep : end point of the arc=
    ' Td : Tan(theta), and theta is the angle of the arc
    '----------------------------------------------------------------------------
    Public Function PPAndTdToCp(ByVal Sp As xPoint, ByVal Ep As xPoint, ByVal Td As Double) As xPoint
        ' Finds the centre as the crossing of two perpendicular bisectors: that of the chord,
        ' which is the line through Mp and Dp, and that of Sp–Dp, where Dp is the arc's mid point.
        ' Example: Sp(0,0), Ep(2,0), Td = 1 gives Mp(1,0) and Dp(1,−1); the bisector of Sp–Dp
        ' through (0.5,−0.5) meets x = 1 at Cp(1,0), a semicircle of radius 1. With Td = 0, Dp
        ' equals Mp, Inters sees a zero-length direction and returns the (−1e200, −1e200)
        ' no-intersection point.
        Dim Aang, rot, D As Double
        Dim Mp, Dp As xPoint
        Dim Cp As xPoint

        Mp = New xPoint((Sp.X + Ep.X) / 2, (Sp.Y + Ep.Y) / 2, 0)
        D = Sp.Distance(Ep)
        Aang = Sp.GetAngle(Ep)

        If (Td > 0.0) Then
            rot = Aang - Math.PI / 2
        Else
            rot = Aang + Math.PI / 2
        End If


        ' Dp is the chord midpoint pushed sideways by |Td|·D/2, which is the arc's height above
        ' its chord when Td is read as a bulge; the sign of Td picks the side through rot.
        Dp = Mp.Polar(rot, Math.Abs(Td) * D / 2)

        '
        'then get the point on the line 
        '
        Dim Lp1, Lp2 As xPoint
        Lp1 = New xPoint((Sp.X + Dp.X) / 2, (Sp.Y + Dp.Y) / 2, 0)
        ' Lp2 only fixes the direction of the bisector of Sp–Dp; its length of 10 does not matter
        ' because Inters is called unbounded.
        Lp2 = Lp1.Polar(Sp.GetAngle(Dp) + Math.PI / 2, 10)

        ' B = False, because the centre generally lies outside both short construction segments
        ' and a bounding-box test would reject it.
        Cp = Graphic.Inters(Dp, Mp, Lp1, Lp2, False)
        Return Cp
    End Function
    ''' <summary>
    ''' Repeats the first half of PPAndTdToCp and returns Dp, the point midway along the arc; for
    ''' Sp(0,0), Ep(2,0), Td = 1 that is (1,−1). With Td = 0 it returns the chord midpoint.
    ''' </summary>
    Public Function PPAndTdToMidP(ByVal Sp As xPoint, ByVal Ep As xPoint, ByVal Td As Double) As xPoint
        Dim Aang, rot, D As Double
        Dim Mp, Dp As xPoint

        Mp = New xPoint((Sp.X + Ep.X) / 2, (Sp.Y + Ep.Y) / 2, 0)
        D = Sp.Distance(Ep)
        Aang = Sp.GetAngle(Ep)

        If (Td > 0.0) Then
            rot = Aang - Math.PI / 2
        Else
            rot = Aang + Math.PI / 2
        End If


        Dp = Mp.Polar(rot, Math.Abs(Td) * D / 2)

        Return Dp
    End Function
    '----------------------------------------------------------------------------
    'for fast get the vector cj 
    '----------------------------------------------------------------------------
    Public Function VectorAdd(ByVal p1 As xPoint, ByVal p2 As xPoint) As xPoint
        ' Component-wise sum of two vectors; Z of the result is set to 0 whatever the inputs hold.
        Return New xPoint(p1.X + p2.X, p1.Y + p2.Y, 0.0)
    End Function
    ''' <summary>
    ''' p1 − p2 component-wise, for example (3,5) − (1,2) = (2,3), with Z set to 0.
    ''' </summary>
    Public Function VectorDec(ByVal p1 As xPoint, ByVal p2 As xPoint) As xPoint
        Return New xPoint(p1.X - p2.X, p1.Y - p2.Y, 0.0)
    End Function
    ''' <summary>
    ''' Z component of the 2D cross product p1 × p2: positive when p2 is counterclockwise from p1
    ''' with Y pointing up, zero when parallel; (1,0) × (0,1) = 1. Unlike ShiLiangChaJi it does not
    ''' snap tiny values to 0.
    ''' </summary>
    Public Function VectorCJ(ByVal p1 As xPoint, ByVal p2 As xPoint) As Double
        Return p1.X * p2.Y - p2.X * p1.Y
    End Function

    '----------------------------------------------------------------------------
    ' used for get two lines intersect point
    '          x = [ (y2-y1)(y4-y3)(x4-x3) + (x2-x1)(y4-y3)x1 - (x4-x3)(x2-x1)y3]/[(y4-y3)(x2-x1)-(y2-y1)(x4-x3)]
    '          y = [ (x4-x3)(x2-x1)(y4-y3) + (y2-y1)(x4-x3)y1 - (y4-y3)(y2-y1)x3]/[(x4-x3)(y2-y1)-(x2-x1)(y4-y3)]
    'the xy line is 1 ,line out is 2
    'line1 use two or slope
    Public Function Inters1(ByVal Sp1 As xPoint, ByVal Ep1 As xPoint, ByVal Sp2 As xPoint, ByVal Ep2 As xPoint, Optional ByVal B As Boolean = True) As xPoint
        ' Slope-based intersection of two infinite lines, optionally limited to the segments.
        ' Equal slopes return the (−1e200, −1e200) no-intersection point. A line whose X extent is
        ' under 1e-5 is treated as vertical: x is taken from it and y from the other line's slope.
        ' Otherwise y = K1(x − x1) + y1 = K2(x − x3) + y3 is solved for x; for (0,0)–(2,2) and
        ' (0,2)–(2,0), K1 = 1 and K2 = −1, so x = 2/2 = 1 and y = 1.
        Dim Ang1, Ang2, K1, K2 As Double


        Try
            Ang1 = Set0toPi2(Sp1.GetAngle(Ep1))
            Ang2 = Set0toPi2(Sp2.GetAngle(Ep2))
            If ((Ep1.Y - Sp1.Y) / (Ep1.X - Sp1.X) = (Ep2.Y - Sp2.Y) / (Ep2.X - Sp2.X) Or (Ep1.Y - Sp1.Y) / (Ep1.X - Sp1.X) = (Sp2.Y - Ep2.Y) / (Sp2.X - Ep2.X)) Then
                Return New xPoint(-1.0E+200, -1.0E+200, 0.0)
            End If
            Dim Sp As xPoint = New xPoint(-1.0E+200, -1.0E+200, 0.0)
            Ang1 = Set0toPi2(Ang1)
            Ang2 = Set0toPi2(Ang2)

            If Math.Abs(Sp1.X - Ep1.X) < 0.00001 Then
                K2 = (Ep2.Y - Sp2.Y) / (Ep2.X - Sp2.X)
                Sp = New xPoint(0, 0, 0)
                Sp.X = Sp1.X
                Sp.Y = Sp2.Y + (Sp1.X - Sp2.X) * K2
            ElseIf Math.Abs(Sp2.X - Ep2.X) < 0.00001 Then
                K1 = (Ep1.Y - Sp1.Y) / (Ep1.X - Sp1.X)
                Sp = New xPoint(0, 0, 0)
                Sp.X = Sp2.X
                Sp.Y = Sp1.Y + (Sp2.X - Sp1.X) * K1
            Else
                K1 = ((Ep1.Y - Sp1.Y) / (Ep1.X - Sp1.X))
                K2 = ((Ep2.Y - Sp2.Y) / (Ep2.X - Sp2.X))
                Sp = New xPoint((Sp2.Y - Sp1.Y + Sp1.X * K1 - Sp2.X * K2) / (K1 - K2), ((Sp2.Y - Sp1.Y + Sp1.X * K1 - Sp2.X * K2) / (K1 - K2) - Sp1.X) * K1 + Sp1.Y, 0.0)
            End If


            ' With B the point must lie inside the overlap of both segments' bounding boxes,
            ' widened by 1e-5, so a hit at a shared endpoint that carries rounding error still
            ' passes.
            If B Then

                If Sp.X >= Math.Max(Math.Min(Sp1.X, Ep1.X), Math.Min(Sp2.X, Ep2.X)) - 0.00001 And Sp.X <= Math.Min(Math.Max(Sp1.X, Ep1.X), Math.Max(Sp2.X, Ep2.X)) + 0.00001 And Sp.Y >= Math.Max(Math.Min(Sp1.Y, Ep1.Y), Math.Min(Sp2.Y, Ep2.Y)) - 0.00001 And Sp.Y <= Math.Min(Math.Max(Sp1.Y, Ep1.Y), Math.Max(Sp2.Y, Ep2.Y)) + 0.00001 Then
                    Return Sp
                Else
                    Return New xPoint(-1.0E+200, -1.0E+200, 0.0)
                End If
            End If
            Return Sp

        Catch ex As Exception
            ' Any exception raised above is reported as the no-intersection point.
            Return New xPoint(-1.0E+200, -1.0E+200, 0.0)
        End Try

    End Function

    '----------------------------------------------------------------------------
    '  intersect of line (x1,y1,x2,y2) and line(x3,y3,x4,y4)
    '          x = [(x4-x3)(x2-x1)(y4-y3) + (y2-y1)(x4-x3)y1 - (y4-y3)(y2-y1)x3]/[(x4-x3)(y2-y1)-(x2-x1)(y4-y3)]
    '          y = [(y4-y3)(y2-y1)(x4-x3) + (x2-x1)(y4-y3)x1 - (x4-x3)(x2-x1)y3]/[(y4-y3)(x2-x1)-(y2-y1)(x4-x3)]
    '----------------------------------------------------------------------------
    Public Function Inters(ByVal Sp1 As xPoint, ByVal Ep1 As xPoint, ByVal Sp2 As xPoint, ByVal Ep2 As xPoint, Optional ByVal B As Boolean = True) As xPoint
        ' Div is the cross product of the two direction vectors; when it is exactly 0, for
        ' parallel lines or a zero-length segment, Ip1 keeps its initial (−1e200, −1e200) value,
        ' which callers test with X > −1e200 Or Y > −1e200. A vertical segment supplies X, and a
        ' horizontal one supplies Y, exactly instead of through the general formula.
        Dim Div As Double
        Dim Ip1 As xPoint = New xPoint(-1.0E+200, -1.0E+200, 0.0)

        Try
            ' For (0,0)–(2,2) against (0,2)–(2,0): Div = 2·2 − (−2)·2 = 8, X = 8/8 = 1 and Y =
            ' −8/−8 = 1.
            Div = (Ep1.Y - Sp1.Y) * (Ep2.X - Sp2.X) - (Ep2.Y - Sp2.Y) * (Ep1.X - Sp1.X)
            If Div <> 0.0 Then
                If Sp1.X = Ep1.X Then
                    Ip1.X = Sp1.X
                ElseIf Sp2.X = Ep2.X Then
                    Ip1.X = Sp2.X
                Else
                    'Principle X coordinate Method used
                    Ip1.X = ((Ep1.X - Sp1.X) * (Ep2.X - Sp2.X) * (Sp2.Y - Sp1.Y) + (Ep1.Y - Sp1.Y) * (Ep2.X - Sp2.X) * Sp1.X - (Ep2.Y - Sp2.Y) * (Ep1.X - Sp1.X) * Sp2.X) / Div
                End If

                '-----Ip1.Y-------------
                If Sp1.Y = Ep1.Y Then
                    Ip1.Y = Sp1.Y
                ElseIf Sp2.Y = Ep2.Y Then
                    Ip1.Y = Sp2.Y
                Else
                    'Principle Y coordinate used
                    Ip1.Y = ((Ep1.Y - Sp1.Y) * (Ep2.Y - Sp2.Y) * (Sp2.X - Sp1.X) + (Ep1.X - Sp1.X) * (Ep2.Y - Sp2.Y) * Sp1.Y - (Ep2.X - Sp2.X) * (Ep1.Y - Sp1.Y) * Sp2.Y) / -Div
                End If
                ' With B the bounding-box test has no tolerance, unlike Inters1, so a point
                ' computed a rounding error outside a segment end is replaced by the
                ' no-intersection point.
                If B Then

                    If Not (Ip1.X >= Math.Max(Math.Min(Sp1.X, Ep1.X), Math.Min(Sp2.X, Ep2.X)) And Ip1.X <= Math.Min(Math.Max(Sp1.X, Ep1.X), Math.Max(Sp2.X, Ep2.X)) And Ip1.Y >= Math.Max(Math.Min(Sp1.Y, Ep1.Y), Math.Min(Sp2.Y, Ep2.Y)) And Ip1.Y <= Math.Min(Math.Max(Sp1.Y, Ep1.Y), Math.Max(Sp2.Y, Ep2.Y))) Then
                        Ip1 = New xPoint(-1.0E+200, -1.0E+200, 0.0)
                    End If
                End If
            End If

        Catch ex As Exception
            Ip1 = New xPoint(-1.0E+200, -1.0E+200, 0.0)
        End Try


        Return Ip1
    End Function


    '----------------------------------------------------------------------------
    ' get the maxpoint and min point of the points array
    '----------------------------------------------------------------------------
    Public Sub PsToMaxpMinp(ByRef Inps As ArrayList, ByRef Maxp As xPoint, ByRef Minp As xPoint)
        ' Both outputs are replaced by copies of the first point, then widened in X and Y only; Z
        ' is not compared. For (1,5), (3,2), (−1,4), Minp becomes (−1,2) and Maxp becomes (3,5).
        ' On an empty list Item(0) throws, the exception is swallowed, and Maxp and Minp keep what
        ' the caller passed in; callers in this module pass pre-created points.
        Dim i As Int64
        Dim p As xPoint

        Try
            Maxp = New xPoint(CType(Inps.Item(0), xPoint))
            Minp = New xPoint(CType(Inps.Item(0), xPoint))

            If Inps.Count > 1 Then
                For i = 1 To Inps.Count - 1
                    p = CType(Inps.Item(i), xPoint)

                    Minp.X = Math.Min(Minp.X, p.X)
                    Minp.Y = Math.Min(Minp.Y, p.Y)
                    Maxp.X = Math.Max(Maxp.X, p.X)
                    Maxp.Y = Math.Max(Maxp.Y, p.Y)
                Next
            End If
        Catch ex As Exception

        End Try

    End Sub

    '----------------------------------------------------------------------------
    ' ppttoarc is used to build the arc for three point
    ' sp: start point
    ' mp: mid point
    ' ep: end point
    '----------------------------------------------------------------------------
    Public Function PpptoCenter(ByVal Sp As xPoint, ByVal Mp As xPoint, ByVal Ep As xPoint) As xPoint
        ' The centre is where the perpendicular bisector of Sp–Ep meets that of Sp–Mp; each
        ' bisector is a 100-unit segment from a chord midpoint, used only as a direction because
        ' Inters is called unbounded. Example: Sp(0,0), Mp(1,1), Ep(2,0) gives the bisector x = 1
        ' and the line through (0.5,0.5) along (−1,1), meeting at (1,0). Three collinear points
        ' give parallel bisectors and the (−1e200, −1e200) no-intersection point.
        Dim Ang1, Ang2, Ang3, Ang4 As Double

        Dim Cp, tmpp1, tmpp2 As xPoint
        Dim tmpL1, tmpL2 As xLine
        Dim Tmpp3, Tmpp4 As xPoint
        Cp = New xPoint(0, 0, 0)
        tmpp1 = New xPoint(0, 0, 0)
        tmpp2 = New xPoint(0, 0, 0)
        tmpL1 = New xLine(0, 0, 0, 0)
        tmpL2 = New xLine(0, 0, 0, 0)
        Tmpp3 = New xPoint(0, 0, 0)
        Tmpp4 = New xPoint(0, 0, 0)

        tmpL1.Sp = New xPoint(Sp)
        tmpL1.Ep = New xPoint(Ep)
        tmpp1 = tmpL1.GetMidPoint
        Ang1 = tmpL1.GetAngle
        Ang2 = Ang1 + Math.PI / 2
        Tmpp3 = tmpp1.Polar(Ang2, 100.0)
        '
        'processing arc
        ' 
        tmpL2.Sp = New xPoint(Sp)
        tmpL2.Ep = New xPoint(Mp)
        tmpp2 = tmpL2.GetMidPoint
        Ang3 = tmpL2.GetAngle
        Ang4 = Ang3 + Math.PI / 2
        Tmpp4 = tmpp2.Polar(Ang4, 100.0)

        Cp = Inters(tmpp1, Tmpp3, tmpp2, Tmpp4, False)
        Return Cp

    End Function
    ''' <summary>
    ''' Both outputs are tangent directions: the radial angle from the three-point centre to Sp or
    ''' Ep plus π/2, the same quarter turn that PPTdAndApointToAng applies for positive Td.
    ''' </summary>
    Public Function Get3ptoSangandEang(ByVal Sp As xPoint, ByVal Mp As xPoint, ByVal Ep As xPoint, ByRef OutSang As Double, ByRef OutEang As Double) As Boolean
        Dim Cp As xPoint = New xPoint(0, 0, 0)
        Try
            Cp = PpptoCenter(Sp, Mp, Ep)
        Catch ex As Exception
            Get3ptoSangandEang = False
        Finally
            Get3ptoSangandEang = True
            OutSang = Cp.GetAngle(Sp) + Math.PI / 2
            OutEang = Cp.GetAngle(Ep) + Math.PI / 2
        End Try
    End Function
    ''' <summary>
    ''' Ps is made to refer to the same list object as Ps1, so the points of Ps2 are appended to Ps1
    ''' itself and that same list is returned. An empty Ps2 returns Ps1 unchanged.
    ''' </summary>
    Public Function PsAdd(ByVal Ps1 As ArrayList, ByVal Ps2 As ArrayList) As ArrayList
        Dim i, cc As Int64
        Dim Ps As New ArrayList

        Try
            Ps = Ps1
            cc = Ps2.Count - 1

            If Not cc < 0 Then
                For i = 0 To cc Step 1
                    Ps.Add(CType(Ps2(i), xPoint))
                Next

            End If

        Catch ex As Exception

        End Try

        Return Ps
    End Function
    '----------------------------------------------------------------------------
    ' setpointstopline is used for new anew pline           
    ' inps  : input point array 
    ' outpl : output polyline
    ' return: the polyline
    '----------------------------------------------------------------------------
    Public Function Setpointstopolyline(ByRef Inps As ArrayList, Optional ByVal Finess As Double = 0.5) As xPolyline
        ' Turns a point list into a polyline of arcs by repeated halving. Points closer than 1e-8
        ' to the last kept point are dropped first, so neighbouring samples in a fit are distinct.
        ' Then an arc is fitted through points Sp, Mp and Ep; if every sample between lies within
        ' Finess of it, the arc is kept and the next span starts at Ep, otherwise Ep is pulled
        ' back to Mp and the span halves. An empty or failing input list gives an empty polyline.
        Dim i, cc, Sp, Mp, Ep As Int64
        Dim tmpps As ArrayList
        Dim dis, Maxdis As Double
        Dim Arc As xArc
        Dim Outpl As New xPolyline
        Dim Iscurve As Boolean
        tmpps = New ArrayList
        Iscurve = False
        Try
            cc = Inps.Count - 1
            If cc < 0 Then
                Return (New xPolyline)
            End If
        Catch ex As Exception
            Return (New xPolyline)
        End Try
        '
        ' create a new ps without same point
        '
        Mp = 0 'where the point to add to 
        tmpps = New ArrayList
        tmpps.Add(CType(Inps(0), xPoint))
        For i = 1 To cc
            If Not IsDBNull(CType(Inps(i), xPoint)) And CType(tmpps(Mp), xPoint).Distance(CType(Inps(i), xPoint)) > 0.00000001 Then
                Mp = Mp + 1
                tmpps.Add(CType(Inps(i), xPoint))
            End If
        Next

        '
        'then finished start point and end point,get the mid point
        '
        cc = Mp
        Sp = 0
        ' For a closed list, where the first and last kept points are within 1e-10, the first span
        ' ends halfway round at index Int(cc/2), because an arc through three points cannot start
        ' and end on the same point; an open list starts with the whole range.
        If (CType(tmpps(0), xPoint).Distance(CType(tmpps(cc), xPoint)) < 0.0000000001) Then
            Ep = Int(cc / 2)
        Else
            Ep = cc
        End If

        ' Int floors, so for Sp = 0 and Ep = 7 the middle index is 3.
        Mp = Int((Sp + Ep) / 2)

        '
        'processing each arc
        '
        While Sp < cc

            Maxdis = 0.0
            Arc = New xArc(0, 0, 0, 0, 0)
            Arc.PpptoArc(CType(tmpps(Sp), xPoint), CType(tmpps(Mp), xPoint), CType(tmpps(Ep), xPoint))

            ' The largest GetPtoMeDis over samples Sp..Ep decides whether the fitted arc is kept.
            For i = Sp To Ep
                dis = Arc.GetPtoMeDis(CType(tmpps(i), xPoint))
                Maxdis = Math.Max(dis, Maxdis)
            Next

            '
            'thend if the maxdis is small ,then this is a arc,if not ,half the arc
            '
            If (Maxdis <= Finess) Then
                '
                'this is an arc
                '
                Outpl.AddArctoNow(Arc)
                ' Accepted: the next span runs from this arc's end to the last point. For cc = 8,
                ' after accepting 0..4 this sets Sp = 4, Ep = 8 and Mp = 6.
                Sp = Ep
                Ep = cc
                Mp = Int((Ep + Sp) / 2)
                ' When only one segment remains, it is added as a straight piece with bulge 0
                ' instead of being fitted.
                If Ep - Sp = 1 Then
                    Outpl.Addpointtoend(CType(tmpps(Ep), xPoint), 0.0)
                End If
            Else
                '
                'this is not an arc
                '
                Ep = Mp
                Mp = Int((Ep + Sp) / 2)
                If Mp <= Sp Then Mp = Sp + 1
                If Ep <= Mp Then Ep = Mp + 1
            End If
        End While

        Return Outpl

    End Function

    '----------------------------------------------------------------------------
    ' IsConterClockWise is used to check whether the points run counterclockwise
    '----------------------------------------------------------------------------
    Public Function Isconterclockwise(ByVal Points As ArrayList) As Boolean

        ' Sign of the shoelace sum: ClThet is minus the signed area, so a negative value means
        ' counterclockwise with Y pointing up. For (0,0), (1,0), (1,1), (0,1), sumX1 = 0 and sumY2
        ' = 2, so ClThet = −1 and the result is True. An open list is closed by appending its
        ' first point, which changes the caller's ArrayList. An empty list throws inside the Try
        ' and returns False.
        Dim Ki, Cc As Int64
        Dim ClThet, sumX1, sumY2 As Double
        Isconterclockwise = False
        sumX1 = 0.0
        sumY2 = 0.0

        Try
            Cc = Points.Count - 1
            If (CType(Points(Cc), xPoint).Distance(CType(Points(0), xPoint)) > 0.00001) Then

                Cc = Cc + 1
                Points.Add(CType(Points(0), xPoint))

            End If

            For Ki = 0 To Cc - 1
                sumX1 = sumX1 + CType(Points(Ki), xPoint).Y * CType(Points(Ki + 1), xPoint).X
                sumY2 = sumY2 + CType(Points(Ki), xPoint).X * CType(Points(Ki + 1), xPoint).Y
            Next

            ClThet = (sumX1 - sumY2) / 2
            If (ClThet < 0) Then Isconterclockwise = True
        Catch ex As Exception

        End Try


    End Function
    '----------------------------------------------------------------------------
    '             计算两个点的向量叉积     主要用于计算是顺时针,还是逆时针 
    '----------------------------------------------------------------------------
    Public Function ShiLiangChaJi(ByVal Sp As xPoint, ByVal Ep As xPoint) As Double

        ' Z of the 2D cross product Sp × Ep; magnitudes under 1e-10 are snapped to 0, so nearly
        ' parallel vectors count as parallel.
        Dim Tmp As Double

        Tmp = Sp.X * Ep.Y - Sp.Y * Ep.X
        If Math.Abs(Tmp) < 0.0000000001 Then Tmp = 0
        Return Tmp

    End Function


    '----------------------------------------------------------------------------
    'Purpose : Computes the direction of a triangle  计算三个点的方向
    'Input  : P1,P2,P3       Point    !
    'Output : Guaixiang     dbl      ! >0 if triangle P1,P2,P3 is clockwise
    '                               ! =0 if not forming a triangle
    '                               ! <0 if triangle P1,P2,P3 is counterclockwise
    'Note : used by Trianglecenter, WithinTriangle, CullSliver2TrianglesPair
    '----------------------------------------------------------------------------
    Public Function Guaixiang(ByVal P1 As xPoint, ByVal P2 As xPoint, ByVal P3 As xPoint) As Double
        ' Cross product of P2 − P1 and P3 − P1, which is twice the signed triangle area. P1(0,0),
        ' P2(1,0), P3(0,1) gives +1; collinear points, or nearly collinear ones within
        ' ShiLiangChaJi's 1e-10 snap, give 0.
        Dim PA, PB As xPoint

        PA = New xPoint(0, 0, 0)
        PB = New xPoint(0, 0, 0)
        PA = New xPoint(P2.X - P1.X, P2.Y - P1.Y, 0.0)
        PB = New xPoint(P3.X - P1.X, P3.Y - P1.Y, 0.0)
        Return ShiLiangChaJi(PA, PB)

    End Function


    '----------------------------------------------------------------------------
    'Purpose : Computes the Barycenter of a triangle 计算三角形的重心
    'Input  : P1,P2,P3                           pt   !
    'Output : P0 = barycenter of triangle  P1,P2,P3    !
    '----------------------------------------------------------------------------
    Public Function GetSjxZx(ByVal P1 As xPoint, ByVal P2 As xPoint, ByVal P3 As xPoint) As xPoint
        ' Centroid as the mean of the three vertices; (0,0), (3,0), (0,3) gives (1,1). Z stays 0.
        Dim PP0 As xPoint
        PP0 = New xPoint(0, 0, 0)
        PP0.X = (P1.X + P2.X + P3.X) / 3.0
        PP0.Y = (P1.Y + P2.Y + P3.Y) / 3.0
        Return PP0

    End Function


    '----------------------------------------------------------------------------
    'Purpose : Computes the barycenter of a simple  not self crossing polygon with more than 3 points
    'Input  : P[]( InPoints)      pts, size n
    'Output : GetDbxZx           pt         !
    'Note : Polygon with more than 3 points (Otherwise call GetSjxZx directly)
    '----------------------------------------------------------------------------

    Function GetDbxZx(ByRef InPoints() As xPoint) As xPoint
        ' Area-weighted centroid by peeling off a triangle: the polygon is split into triangle P0,
        ' P1, P2 and the rest P0, P2, ..., Pn, the rest is handled recursively, and the two
        ' centroids are averaged with their areas as weights. UBound is the last index, so n = 3
        ' means four entries, of which only the first three form the triangle, as in a closed
        ' triangle that repeats its first point. Fewer than four entries give the origin.
        Dim i, n, m As Int64
        Dim area As Double
        Dim Points(1) As xPoint
        Dim tris(1) As Double
        Dim Fcut(3) As xPoint


        GetDbxZx = New xPoint(0, 0, 0)
        area = GetDbxArea(InPoints)
        Try
            n = -1
            ' n>3  we consider only non self crossed polygons   
            n = UBound(InPoints)
            If n < 3 Then
                GetDbxZx = New xPoint(0, 0, 0)
            ElseIf n = 3 Then
                GetDbxZx = GetSjxZx(InPoints(0), InPoints(1), InPoints(2))

            Else
                'en un  triangle et un reste a  traiter recursivement
                Dim reste(n - 1) As xPoint
                reste(0) = InPoints(0)
                m = 1
                For i = 1 To n - 1
                    reste(i) = InPoints(i + 1)
                Next i
                Fcut(0) = InPoints(0)
                Fcut(1) = InPoints(1)
                Fcut(2) = InPoints(2)
                Fcut(3) = InPoints(0)
                tris(0) = GetDbxArea(reste)
                Points(0) = GetDbxZx(reste)                   ' Recursion here
                Points(1) = GetSjxZx(InPoints(0), InPoints(1), InPoints(2))
                tris(1) = GetDbxArea(Fcut)

                ' If the rest alone is larger than the whole polygon, the triangle lies outside it
                ' at a reflex corner at P1, so its area is subtracted. For the closed square
                ' (0,0), (1,0), (1,1), (0,1), (0,0): the rest has centroid (1/3,2/3) and area 0.5,
                ' the triangle has (2/3,1/3) and 0.5, the total is 1, and the result is (0.5,0.5).
                If tris(0) > area Then tris(1) *= -1
                GetDbxZx.X = (tris(0) * Points(0).X + tris(1) * Points(1).X) / (tris(0) + tris(1))
                GetDbxZx.Y = (tris(0) * Points(0).Y + tris(1) * Points(1).Y) / (tris(0) + tris(1))

            End If

        Catch ex As Exception
        End Try

    End Function
    '----------------------------------------------------------------------------
    ' get the area of the polygon
    '----------------------------------------------------------------------------
    Public Function GetDbxArea(ByRef InPoints() As xPoint) As Double
        ' Unsigned shoelace area. ptf starts at the last point, so the closing edge is included
        ' whether or not the array repeats its first point, and a repeated point only adds a zero
        ' term. For the triangle (0,0), (2,0), (0,2) the terms are 0, 0 and 4, giving 2. i starts
        ' at −1, so if UBound fails under On Error Resume Next, as for an array that is Nothing,
        ' the function exits with 0.
        GetDbxArea = 0
        On Error Resume Next
        Dim pt, ptf As xPoint
        Dim som As Double = 0
        Dim i As Int64 = -1
        i = UBound(InPoints)
        If i < 0 Then
            Err.Clear()
            Exit Function
        End If
        GetDbxArea = som / 2
        ptf = InPoints(i)
        Dim k As Int64
        For k = 0 To i
            pt = InPoints(k)
            som += ShiLiangChaJi(ptf, pt)
            ptf = pt
        Next
        GetDbxArea = Math.Abs(som) / 2

    End Function


    '----------------------------------------------------------------------------
    '检查点是否在线上
    '----------------------------------------------------------------------------
    Public Function ApOnline(ByVal Ap As xPoint, ByVal Aline As xLine) As Boolean
        ' Ltj is the cross product of the segment direction and Sp→Ap, so 0 means Ap is on the
        ' infinite line; it is compared exactly, with no tolerance. x2·(x2 − x1) < 0 holds only
        ' when Ap's X lies strictly between the ends, and likewise for Y, so the endpoints
        ' themselves give False. On (0,0)–(4,0), Ap(2,0) gives 2·(−2) < 0 and True, while Ap(4,0)
        ' gives 0 and False.
        Dim x1, x2 As Double
        Dim y1, y2 As Double
        Dim Ltj As Double
        x1 = Aline.Ep.X - Aline.Sp.X
        y1 = Aline.Ep.Y - Aline.Sp.Y
        x2 = Ap.X - Aline.Sp.X
        y2 = Ap.Y - Aline.Sp.Y

        Ltj = x1 * y2 - x2 * y1
        Return Ltj = 0 And (x2 * (x2 - x1) < 0 Or y2 * (y2 - y1) < 0)

    End Function

    '----------------------------------------------------------------------------
    '检查两个点是否在线的同一侧
    '----------------------------------------------------------------------------
    Public Function Same(ByVal Ap1 As xPoint, ByVal Ap2 As xPoint, ByVal Aline As xLine) As Boolean
        ' The two cross products give each point's side of the line; their product is ≥ 0 when
        ' both points are on one side or either lies on the line, so a point on the line counts as
        ' on the same side as any other point.
        Dim x1, x2, x3 As Double
        Dim y1, y2, y3 As Double

        x1 = Aline.Ep.X - Aline.Sp.X
        y1 = Aline.Ep.Y - Aline.Sp.Y
        x2 = Ap1.X - Aline.Sp.X
        y2 = Ap1.Y - Aline.Sp.Y
        x3 = Ap2.X - Aline.Sp.X
        y3 = Ap2.Y - Aline.Sp.Y

        Return (x1 * y2 - y1 * x2) * (x1 * y3 - y1 * x3) >= 0

    End Function
    '----------------------------------------------------------------------------
    '检查点是否在多边形内
    '----------------------------------------------------------------------------
    Public Function ApInDbx2(ByVal Ap As xPoint, ByRef InPoints As ArrayList) As Boolean
        ' Crossing-parity test along a horizontal ray from Ap to the right, made longer than the
        ' polygon's width plus 1000 so that it leaves the polygon. Edges are consecutive pairs of
        ' entries, so a closed ring must repeat its first point; fewer than four entries return
        ' False. An odd number of counted edges means inside, and an exception returns the default
        ' False.
        Dim i, n As Int64
        Dim TmpInt As Int64
        Dim i1, i2, i3 As Int64
        Dim InterP As xPoint
        Dim CurLine As xLine
        Dim BaseLine As xLine
        Dim Maxp, Minp As xPoint
        TmpInt = 0

        Try
            n = -1
            n = InPoints.Count - 1
            If n < 3 Then
                Return False
            End If

            BaseLine = New xLine(0, 0, 0, 0)
            BaseLine.Sp = Ap
            BaseLine.Ep = New xPoint(Ap.X, Ap.Y, 0)
            Maxp = New xPoint(0, 0, 0)
            Minp = New xPoint(0, 0, 0)
            PsToMaxpMinp(InPoints, Maxp, Minp)
            ' BaseLine.Ep is a separate new point, so moving its X does not move Ap.
            BaseLine.Ep.X = BaseLine.Ep.X + 1000 + Math.Abs(Maxp.X - Minp.X)


            For i = 1 To n
                CurLine = New xLine(0, 0, 0, 0)

                CurLine.Sp = CType(InPoints(i - 1), xPoint)
                CurLine.Ep = CType(InPoints(i), xPoint)

                i1 = (i + 1) Mod n
                i2 = (i + 2) Mod n
                i3 = (i + 3) Mod n
                InterP = Graphic.Inters(BaseLine.Sp, BaseLine.Ep, CurLine.Sp, CurLine.Ep, True)
                ' And binds tighter than Or here, so an edge counts for a bounded hit, or else
                ' when vertex i+1 lies on the ray and the ApOnline and Same terms on vertices i
                ' through i+3, wrapped by Mod n, hold.
                If InterP.X > -1.0E+200 Or InterP.Y > -1.0E+200 Or ApOnline(CType(InPoints(i1), xPoint), BaseLine) And (Not ApOnline(CType(InPoints(i2), xPoint), BaseLine) And Not Same(CType(InPoints(i), xPoint), CType(InPoints(i1), xPoint), BaseLine) Or ApOnline(CType(InPoints(i2), xPoint), BaseLine) And Not Same(CType(InPoints(i), xPoint), CType(InPoints(i3), xPoint), BaseLine)) Then
                    TmpInt = TmpInt + 1
                End If

            Next i
            TmpInt = TmpInt Mod 2
            If TmpInt = 1 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception

        End Try

    End Function

    '----------------------------------------------------------------------------
    'Purpose : Indicate if a point is inside a polygon 判断点是否在多边行内
    'Input  : Aps        pts, size 2n, containing n xy coordinates 
    '         xy         pt, x,y Coordinates of the point of interest
    'Output : APinDbx   bool, TRUE if point P is in polygon, FALSE otherwise
    '----------------------------------------------------------------------------
    Public Function ApInDbx(ByVal Ap As xPoint, ByRef InPoints As ArrayList) As Boolean
        ' Crossing-number test: count edges that straddle Ap's height and cross it to the right of
        ' Ap; an odd count means inside. Edges are consecutive entries only, so the polygon must
        ' repeat its first point to be closed. For the closed square (0,0), (2,0), (2,2), (0,2),
        ' (0,0) with Ap(1,1), only the edge at x = 2 counts, so som = 1 and the result is True. An
        ' empty list returns False.
        Dim pt1, pt2 As xPoint
        Dim som As Integer = 0
        Dim xsom As Double
        Dim i As Int64
        If InPoints.Count > 0 Then
            For i = 0 To InPoints.Count - 2
                pt1 = CType(InPoints(i), xPoint)
                pt2 = CType(InPoints(i + 1), xPoint)
                ' Horizontal edges are skipped, which also keeps the division at xsom away from a
                ' zero denominator.
                If pt1.Y = pt2.Y Then GoTo suite
                If Ap.Y < Math.Min(pt1.Y, pt2.Y) Then GoTo suite
                ' An edge's upper end is left out, so a vertex level with Ap counts once.
                If Ap.Y >= Math.Max(pt1.Y, pt2.Y) Then GoTo suite
                ' X where the edge reaches Ap's height, by linear interpolation; only crossings
                ' strictly to the right of Ap count.
                xsom = (Ap.Y - pt1.Y) * (pt2.X - pt1.X) / (pt2.Y - pt1.Y) + pt1.X
                If xsom > Ap.X Then som += 1
suite:
            Next
        End If
        Return som Mod 2 = 1

    End Function
    '----------------------------------------------------------------------------
    'Purpose : Indicate if a polygone is inside another 判断多边形是否在多边形之中
    'Input  : Outs   pts,size 2n, containing n xy coordinates of the polygon 
    '         Ins    pts, size 2n, containing n xy coordinates of the Inside polygon 
    'Output : ADbxInDbx   bool, TRUE if Outs polygon contains Ins polygon, FALSE otherwise
    'Note : First computes the bounding box to quickly vanish non intersecting polygons
    '       Then test if 3 points of min(3,n) are inside the Outs Polygon
    '----------------------------------------------------------------------------
    Public Function ADbxInDbx(ByVal Inps As ArrayList, ByVal OutPs As ArrayList) As Boolean
        ' Inps counts as inside OutPs when its bounding box lies within that of OutPs (edges may
        ' touch), at least one of its first six points is inside by ApInDbx, and no edge of Inps
        ' meets any edge of OutPs. The edge test uses bounded Inters with no tolerance, so edges
        ' that touch or share a point also make the result False. An empty OutPs gives False, and
        ' an empty Inps falls through to the default False.
        Dim i, c, j, k As Int64
        Dim InterP As xPoint
        Dim Cin As Boolean


        Dim Maxp1, Minp1, Maxp2, Minp2 As xPoint
        Maxp1 = New xPoint(0, 0, 0)
        Maxp2 = New xPoint(0, 0, 0)
        Minp1 = New xPoint(0, 0, 0)
        Minp2 = New xPoint(0, 0, 0)
        PsToMaxpMinp(Inps, Maxp1, Minp1)
        PsToMaxpMinp(OutPs, Maxp2, Minp2)
        Try



            If (Maxp2.X >= Maxp1.X And Maxp2.Y >= Maxp1.Y And Minp2.X <= Minp1.X And Minp2.Y <= Minp1.Y) Then
                c = Inps.Count - 1

                If Not c < 0 Then
                    ADbxInDbx = True
                    Cin = False

                    ' Cin is combined with Or, so a single inside point among entries 0..Min(c,5)
                    ' is enough to pass this stage.
                    For i = 0 To Math.Min(c, 5)
                        Cin = Cin Or ApInDbx(CType(Inps.Item(i), xPoint), OutPs)
                    Next i
                    ADbxInDbx = ADbxInDbx And Cin
                    If ADbxInDbx Then
                        k = OutPs.Count - 1
                        If Not k < 0 Then
                            For i = 1 To c
                                For j = 1 To k
                                    InterP = Inters(CType(Inps.Item(i - 1), xPoint), CType(Inps.Item(i), xPoint), CType(OutPs.Item(j - 1), xPoint), CType(OutPs.Item(j), xPoint), True)
                                    If InterP.X > -1.0E+200 Or InterP.Y > -1.0E+200 Then
                                        ADbxInDbx = False
                                        Exit Function
                                    End If
                                Next
                            Next
                        Else
                            ADbxInDbx = False
                        End If
                    End If

                End If

            Else
                ADbxInDbx = False
            End If
        Catch ex As Exception

        End Try

    End Function

    '----------------------------------------------------------------------------
    '           getsl is used to get a point pline get a small line
    '
    '           sp: start point of the pline
    '           ep: end point of the pline
    '           bul: bulge of the pline
    '           ap : is used to check if the point is on the pline
    '
    '           sl : return the line to ap and is perpendicular with line or pline
    '----------------------------------------------------------------------------
    Public Function GetSL(ByVal Sp As xPoint, ByVal Ep As xPoint, ByVal Bul As Double, ByVal Ap As xPoint) As xPoint
        ' Returns a point 100 units from Ap along the element's direction at Ap: the segment
        ' direction for Bul = 0, or the arc tangent, which is the radial angle from the centre
        ' turned +π/2 for positive and −π/2 for negative bulge. Ap must be within 10 units of the
        ' line by GetPtoMeDis, or its distance from the arc centre within 10 of the radius;
        ' otherwise a message box is shown and the origin is returned.
        Dim Line1 As xLine
        Dim Arc1 As xArc
        Dim Cp As xPoint
        Dim Ang As Double
        Dim Dis As Double
        GetSL = New xPoint(0, 0, 0)
        If Bul = 0 Then
            Line1 = New xLine(0, 0, 0, 0)
            Line1.Sp = New xPoint(Sp)
            Line1.Ep = New xPoint(Ep)
            If (Line1.GetPtoMeDis(Ap) <= 10) Then
                Ang = Line1.GetAngle
                GetSL = Ap.Polar(Ang, 100)
            Else
                MsgBox("点不在线上。")
            End If

        Else
            Arc1 = SpandEptoArc(Sp, Ep, Bul)
            Cp = Arc1.Cp
            Dis = Cp.Distance(Ap)
            If Math.Abs(Dis - Arc1.R) <= 10 Then
                Ang = Cp.GetAngle(Ap)
                If Bul > 0 Then
                    GetSL = Ap.Polar(Ang + Math.PI / 2, 100)
                Else
                    GetSL = Ap.Polar(Ang - Math.PI / 2, 100)
                End If
            Else
                MsgBox("点不在线上。")
            End If


        End If
    End Function
    '----------------------------------------------------------------------------
    ' SpandEptoArc builds the arc from the start point, the end point and the bulge
    '----------------------------------------------------------------------------
    Public Function SpandEptoArc(ByVal Sp As xPoint, ByVal Ep As xPoint, ByVal Bulge As Double) As xArc
        ' Reads Bulge b as the tangent of a quarter of the included angle: zjj = atan|b|, R first
        ' holds the arc height |b|·c/2, and the centre sits on the chord's perpendicular through
        ' Dxp at distance d = tan(rot)·c/2. For |b| < 1, R = height + d; for |b| > 1 the centre
        ' moves the opposite way and R = height − d, both giving (c/2)(b² + 1)/(2|b|). Example:
        ' Sp(0,0), Ep(2,0), b = 0.5 gives d = 0.75, R = 1.25 and centre (1,0.75).
        Dim zjj, aPhi, pwc, racAP, rot, R, xx As Double
        Dim Arc As New xArc(0, 0, 0, 0, 0)
        ' Every arc returned, including the one for b = 0, carries this Layer value.
        Arc.Layer = "ZSQ"
        Dim Dxp As New xPoint(0, 0, 0)

        '-----------------------------------------------------------------
        ' 计算夹角
        '-----------------------------------------------------------------

        zjj = Math.Atan(Math.Abs(Bulge))

        aPhi = Math.PI / 2 - zjj
        xx = Sp.GetAngle(Ep)

        pwc = Sp.Distance(Ep)

        racAP = pwc / 2

        R = racAP * Math.Abs(Bulge)

        Dxp = New xPoint((Sp.X + Ep.X) / 2, (Sp.Y + Ep.Y) / 2, 0)


        '-----------------------------------------------------------------
        ' 大于为凸弧
        '-----------------------------------------------------------------

        If (Bulge > 1.0) Then
            rot = zjj - aPhi
            zjj = Math.Tan(rot) * racAP

            Arc.Cp = Dxp.Polar(xx - Math.PI / 2, zjj)

            Arc.R = R - zjj

            Arc.Sang = Arc.Cp.GetAngle(Sp)

            Arc.Eang = Arc.Cp.GetAngle(Ep)

        ElseIf (Bulge = 1.0) Then
            ' b = 1 is a semicircle: centre at the chord midpoint and radius half the chord; b =
            ' −1 below is handled the same way.
            Arc.Cp = New xPoint(Dxp)
            Arc.R = racAP
            Arc.Sang = Arc.Cp.GetAngle(Sp)

            Arc.Eang = Arc.Cp.GetAngle(Ep)

        ElseIf (Bulge > 0.0) Then
            '-----------------------------------------------------------------
            ' 小于的为凹弧
            '-----------------------------------------------------------------

            rot = aPhi - zjj
            zjj = Math.Tan(rot) * racAP

            Arc.Cp = Dxp.Polar(xx + Math.PI / 2, zjj)

            Arc.R = R + zjj

            Arc.Sang = Arc.Cp.GetAngle(Sp)

            Arc.Eang = Arc.Cp.GetAngle(Ep)

        ElseIf (Bulge = 0.0) Then

            ' b = 0 is a straight segment and returns the zero arc with only Layer set, skipping
            ' the endpoint calls at the end.
            Return Arc
        ElseIf (Bulge > -1.0) Then
            rot = aPhi - zjj
            zjj = Math.Tan(rot) * racAP

            Arc.Cp = Dxp.Polar(xx - Math.PI / 2, zjj)

            Arc.R = R + zjj

            ' For negative bulge the centre side is mirrored, and Sang comes from Ep and Eang from
            ' Sp, swapping the arc's start and end relative to the positive case.
            Arc.Sang = Arc.Cp.GetAngle(Ep)

            Arc.Eang = Arc.Cp.GetAngle(Sp)

        ElseIf (Bulge = -1.0) Then

            Arc.Cp = New xPoint(Dxp)
            Arc.R = racAP
            Arc.Sang = Arc.Cp.GetAngle(Ep)

            Arc.Eang = Arc.Cp.GetAngle(Sp)

        Else
            rot = zjj - aPhi
            zjj = Math.Tan(rot) * racAP

            Arc.Cp = Dxp.Polar(xx + Math.PI / 2, zjj)

            Arc.R = R - zjj

            Arc.Sang = Arc.Cp.GetAngle(Ep)

            Arc.Eang = Arc.Cp.GetAngle(Sp)

        End If

        ' Reached only after Cp, R, Sang and Eang have been set, on every branch except b = 0.
        Arc.GetStartPoint()
        Arc.GetEndPoint()
        Return Arc

    End Function

End Module
