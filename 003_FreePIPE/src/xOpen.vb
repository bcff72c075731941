''' <summary>
''' Models an opening cut through a pipe wall. A closed plane outline (_Shape) is shifted along the
''' pipe by DisWithStart and across it by the offset, then projected sideways onto the outer and
''' inner cylinders. OutPutLines turns the outline into two paired lists of angle/distance points.
''' OutPutLinesWithBevel shifts those lists by the bevel and the caller's offset. GetCuttingLines
''' adds lead-in and lead-out points and measures lengths, and GetGcodes turns the result into
''' G-code strings with B and C tool angles. ToStrings and FromStrings write and read the whole
''' shape as a START_OPEN ... END_OPEN block of KEY:value lines.
''' </summary>
Public Class xOpen
    Inherits xPipeShape
    ''' <summary>
    ''' Outline in the plane, with X running along the pipe axis and Y running across it. The Shape
    ''' setter stores it clockwise, but the constructors write this field directly.
    ''' </summary>
    Private _Shape As xPolyline
    ''' <summary>
    ''' Subtracted from every outline Y before projection, so it moves the cut across the pipe.
    ''' Reverse negates it.
    ''' </summary>
    Private _OffsetDis As Double
    Private _Ps As Double
    ''' <summary>
    ''' The defaults give a 114.3 outer diameter, thickness 5, rotation pi/2 and distance 200, with
    ''' an outline that is a radius-25 circle at the origin.
    ''' </summary>
    Public Sub New(Optional ByVal OD_ As Double = 114.3, Optional ByVal T_ As Double = 5, Optional ByVal Ro_ As Double = pi / 2, Optional ByVal Ds_ As Double = 200, Optional ByVal Offset_ As Double = 0)
        MyBase.New(OD_, T_, Ro_, Ds_)
        _Type = ShapeType.Open
        _OffsetDis = Offset_
        _Shape = New xCircle(0, 0, 25).ToPolyline
    End Sub
    ''' <summary>
    ''' When the source is an xOpen, this copies its outline, offset and _Ps. Any other xPipeShape
    ''' gets the default radius-25 circle.
    ''' </summary>
    Public Sub New(ByVal S As xPipeShape)
        MyBase.New(S)
        _Type = ShapeType.Open
        If TypeOf S Is xOpen Then
            _Shape = New xPolyline(CType(S, xOpen)._Shape)
            _OffsetDis = CType(S, xOpen)._OffsetDis
            _Ps = CType(S, xOpen)._Ps
        Else
            _Shape = New xCircle(0, 0, 25).ToPolyline
        End If
    End Sub
    Public Property Shape As xPolyline
        Get
            Return _Shape
        End Get
        Set(ByVal value As xPolyline)
            ' Every outline set through the property is rebuilt as a new polyline and made
            ' clockwise, so all setter paths give the same winding.
            _Shape = New xPolyline(value)
            _Shape.SetClockwise(True)
        End Set
    End Property
    Public Property OffsetDis As Double
        Get
            Return _OffsetDis
        End Get
        Set(ByVal value As Double)
            _OffsetDis = value
        End Set
    End Property
    ''' <summary>
    ''' The radius must be positive. On failure a message box is shown, False is returned and the
    ''' current outline is left unchanged.
    ''' </summary>
    Public Function SetCircleForOpen(Optional ByVal Cp_X As Double = 0,
                                     Optional ByVal Cp_Y As Double = 0,
                                     Optional ByVal R_ As Double = 25) As Boolean
        If R_ > 0 Then
            Shape = New xCircle(Cp_X, Cp_Y, R_).ToPolyline
            Return True
        Else
            MsgBox(MyLanguage.GetString(7, 3, 41), , MyLanguage.GetString(7, 3, 40))
            Return False
        End If
    End Function
    ''' <summary>
    ''' L_ runs along X and W_ along Y, centred on (Cp_X, Cp_Y). The five points go lower-left,
    ''' upper-left, upper-right, lower-right and back to lower-left, with four zero bulges, one per
    ''' straight side.
    ''' </summary>
    Public Function SetRectangleForOpen(Optional ByVal Cp_X As Double = 0,
                                        Optional ByVal Cp_Y As Double = 0,
                                        Optional ByVal L_ As Double = 50,
                                        Optional ByVal W_ As Double = 50) As Boolean
        Dim Ps As New ArrayList
        Dim Bs As New ArrayList
        Dim Pl As New xPolyline
        If L_ > 0 And W_ > 0 Then
            Dim P As xPoint
            P = New xPoint(Cp_X - L_ / 2, Cp_Y - W_ / 2, 0)
            Ps.Add(P)
            P = New xPoint(Cp_X - L_ / 2, Cp_Y + W_ / 2, 0)
            Ps.Add(P)
            Bs.Add(0.0)
            P = New xPoint(Cp_X + L_ / 2, Cp_Y + W_ / 2, 0)
            Ps.Add(P)
            Bs.Add(0.0)
            P = New xPoint(Cp_X + L_ / 2, Cp_Y - W_ / 2, 0)
            Ps.Add(P)
            Bs.Add(0.0)
            P = New xPoint(Cp_X - L_ / 2, Cp_Y - W_ / 2, 0)
            Ps.Add(P)
            Bs.Add(0.0)
            Pl.Points = Ps
            Pl.Bulges = Bs
            Pl.Closed = True
            Shape = Pl
            Return True
        Else
            MsgBox(MyLanguage.GetString(7, 3, 51), , MyLanguage.GetString(7, 3, 50))
            Return False
        End If
    End Function
    ''' <summary>
    ''' Rounded rectangle: nine points, with corner arcs and straight sides alternating, starting at
    ''' the bottom-left corner arc.
    ''' </summary>
    Public Function SetRectangleWithArcForOpen(Optional ByVal Cp_X As Double = 0,
                                               Optional ByVal Cp_Y As Double = 0,
                                               Optional ByVal L_ As Double = 50,
                                               Optional ByVal W_ As Double = 50,
                                               Optional ByVal R_ As Double = 5) As Boolean
        Dim Ps As New ArrayList
        Dim Bs As New ArrayList
        Dim Pl As New xPolyline
        If L_ > 2 And W_ > 2 Then
            ' Clamps the corner radius into [0.5, min(L,W)/2 - 1] so each straight side keeps some
            ' length. For L=50, W=20, R=15: min(15, 9) = 9. For L=W=2.5 the upper limit is 0.25,
            ' so the radius becomes 0.5.
            R_ = Math.Max(0.5, Math.Min(R_, Math.Min(L_, W_) / 2 - 1))
            Dim P As xPoint
            P = New xPoint(Cp_X - L_ / 2 + R_, Cp_Y - W_ / 2, 0)
            Ps.Add(P)
            P = New xPoint(Cp_X - L_ / 2, Cp_Y - W_ / 2 + R_, 0)
            Ps.Add(P)
            ' Each corner segment gets this same negative bulge and each straight side gets 0.
            ' That gives eight bulges for the eight segments between nine points.
            Bs.Add(-0.414214)
            P = New xPoint(Cp_X - L_ / 2, Cp_Y + W_ / 2 - R_, 0)
            Ps.Add(P)
            Bs.Add(0.0)
            P = New xPoint(Cp_X - L_ / 2 + R_, Cp_Y + W_ / 2, 0)
            Ps.Add(P)
            Bs.Add(-0.414214)
            P = New xPoint(Cp_X + L_ / 2 - R_, Cp_Y + W_ / 2, 0)
            Ps.Add(P)
            Bs.Add(0.0)
            P = New xPoint(Cp_X + L_ / 2, Cp_Y + W_ / 2 - R_, 0)
            Ps.Add(P)
            Bs.Add(-0.414214)
            P = New xPoint(Cp_X + L_ / 2, Cp_Y - W_ / 2 + R_, 0)
            Ps.Add(P)
            Bs.Add(0.0)
            P = New xPoint(Cp_X + L_ / 2 - R_, Cp_Y - W_ / 2, 0)
            Ps.Add(P)
            Bs.Add(-0.414214)
            P = New xPoint(Cp_X - L_ / 2 + R_, Cp_Y - W_ / 2, 0)
            Ps.Add(P)
            Bs.Add(0.0)
            Pl.Points = Ps
            Pl.Bulges = Bs
            Pl.Closed = True
            Shape = Pl
            Return True
        Else
            MsgBox(MyLanguage.GetString(7, 3, 51), , MyLanguage.GetString(7, 3, 50))
            Return False
        End If
    End Function
    ''' <summary>
    ''' At least three points are required. The lists are placed on a temporary polyline and then
    ''' copied through the Shape setter, which makes it clockwise. With too few points a message is
    ''' shown and False is returned.
    ''' </summary>
    Public Function SetPsAndBsForOpen(ByRef Ps_ As ArrayList, ByRef Bs_ As ArrayList) As Boolean
        Dim Pl As New xPolyline
        If Ps_.Count > 2 Then
            Pl.Points = Ps_
            Pl.Bulges = Bs_
            Pl.Closed = True
            Shape = Pl
            Return True
        Else
            MsgBox(MyLanguage.GetString(7, 3, 61), , MyLanguage.GetString(7, 3, 60))
            Return False
        End If
    End Function
    ''' <summary>
    ''' Rotates the outline by pi about the origin and negates the offset, so the outline height
    ''' minus the offset flips sign consistently. A point (10, 5) with offset 2 becomes (-10, -5)
    ''' with offset -2, so Y minus offset goes from 3 to -3.
    ''' </summary>
    Public Overloads Sub Reverse()
        MyBase.Reverse()
        _Shape = _Shape.Rotation(New xPoint(0, 0, 0), pi)
        _OffsetDis = _OffsetDis * -1
    End Sub
    Public Function GetMaxpAndMinp() As ArrayList
        Dim Ps As New ArrayList
        ' The ±1e200 starting values are replaced by any real Dis. The result is max then min
        ' by Dis over both lists, or an empty list when no bevel lines come back. Every point
        ' is tested against both MaxP and MinP.
        Dim MaxP As New xPipePoint(0, -1 * 10 ^ 200)
        Dim MinP As New xPipePoint(0, 1 * 10 ^ 200)
        ' Uses the default step of 1 and no extra offset.
        Dim LinesP As ArrayList = OutPutLinesWithBevel()
        If LinesP.Count = 2 Then
            Dim InP As ArrayList = LinesP(0)
            Dim ExP As ArrayList = LinesP(1)
            For Each P As xPipePoint In InP
                If P.Dis > MaxP.Dis Then
                    MaxP = P
                End If
                If P.Dis < MinP.Dis Then
                    MinP = P
                End If
            Next
            For Each P As xPipePoint In ExP
                If P.Dis > MaxP.Dis Then
                    MaxP = P
                End If
                If P.Dis < MinP.Dis Then
                    MinP = P
                End If
            Next
            Ps.Add(MaxP)
            Ps.Add(MinP)
        End If
        Return Ps
    End Function
    Public Overrides Function ToString() As String
        ' Gives type, rotation passed through General.Rtoa, distance from start and offset, each
        ' rounded to three decimals and joined with commas.
        Return _Type.ToString & "," & Math.Round(General.Rtoa(Rotation), 3).ToString & "," & Math.Round(DisWithStart, 3).ToString & "," & Math.Round(_OffsetDis, 3).ToString
    End Function
    ''' <summary>
    ''' The order and prefixes here must match the keys and START_/END_ markers that FromStrings
    ''' recognises. The polyline block sits between the header values and OFFSET, and the bevel
    ''' block comes last.
    ''' </summary>
    Public Overrides Function ToStrings() As System.Collections.ArrayList
        Dim Strs As New ArrayList
        Strs.Add("START_OPEN")
        Strs.Add("SHAPE_TYPE:" & _Type.ToString)    '頭刀類型
        Strs.Add("OUTDIAMETER:" & OutDiameter.ToString)    '管外徑
        Strs.Add("THICKNESS:" & Thickness.ToString)    '管厚度
        Strs.Add("ROTATION:" & Rotation.ToString)    '旋轉角度
        Strs.Add("DISTANCE_FROM_SP:" & DisWithStart.ToString)    '斷面距離
        '頭刀外形Shape
        Strs.AddRange(_Shape.ToStrings)
        Strs.Add("OFFSET:" & _OffsetDis.ToString)    '偏置
        Strs.Add("NOTE:" & Note)    '註解
        '倒角Bevel
        Strs.AddRange(Bevel.ToStrings)
        Strs.Add("END_OPEN")
        Return Strs
    End Function
    ''' <summary>
    ''' Reads in a single pass. Shape_Str records whether we are inside a nested START_/END_ block.
    ''' Lines inside a block are gathered into Pl_Strs, markers included, and handed to the polyline
    ''' or bevel parser at the END_ line. START_OPEN and END_OPEN fall through to the key switch and
    ''' match nothing.
    ''' </summary>
    Public Overrides Sub FromStrings(ByVal Strs As System.Collections.ArrayList)
        Dim Shape_Str As String = ""
        Dim Pl_Strs As New ArrayList
        For Each Str As String In Strs
            Dim StrSplit() As String
            Select Case Str
                Case "START_BEVEL"
                    Pl_Strs = New ArrayList
                    Pl_Strs.Add(Str)
                    Shape_Str = "BEVEL"
                Case "END_BEVEL"
                    Pl_Strs.Add(Str)
                    Shape_Str = ""
                    _Bevel.FromStrings(Pl_Strs)
                Case "START_POLYLINE"
                    Pl_Strs = New ArrayList
                    Pl_Strs.Add(Str)
                    Shape_Str = "POLYLINE"
                Case "END_POLYLINE"
                    Pl_Strs.Add(Str)
                    Shape_Str = ""
                    _Shape.FromStrings(Pl_Strs)
                Case ""
                    ' Blank lines are skipped, including inside a nested block.
                    Continue For
                Case Else
                    If Shape_Str = "" Then
                        StrSplit = Split(Str, ":")
                        Select Case StrSplit(0)
                            Case "SHAPE_TYPE"
                                ' The stored type value is not read: any SHAPE_TYPE line sets
                                ' Open.
                                _Type = ShapeType.Open
                            Case "OUTDIAMETER"
                                ' A key with no ":value" part leaves the property unchanged. Val
                                ' returns 0 for text that is not a number.
                                If StrSplit.Count > 1 Then OutDiameter = Val(StrSplit(1))
                            Case "THICKNESS"
                                If StrSplit.Count > 1 Then Thickness = Val(StrSplit(1))
                            Case "ROTATION"
                                If StrSplit.Count > 1 Then Rotation = Val(StrSplit(1))
                            Case "DISTANCE_FROM_SP"
                                If StrSplit.Count > 1 Then DisWithStart = Val(StrSplit(1))
                            Case "OFFSET"
                                If StrSplit.Count > 1 Then _OffsetDis = Val(StrSplit(1))
                            Case "NOTE"
                                ' Takes everything after "NOTE:" rather than the split part, so
                                ' colons inside the note survive. "NOTE:a:b" gives "a:b".
                                If StrSplit.Count > 1 Then Note = Mid(Str, Len("NOTE:") + 1)
                        End Select
                    Else
                        Pl_Strs.Add(Str)
                    End If
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Returns either nothing or two paired lists, index 0 then index 1, after the bevel and Offset
    ''' shifts. Each list is unrolled to a plane, offset as a closed polyline, and converted back to
    ''' angle/distance points.
    ''' </summary>
    Public Function OutPutLinesWithBevel(Optional ByVal Stp As Double = 1, Optional ByVal Offset As Double = 0) As ArrayList
        Dim OutLines As New ArrayList
        Dim OutInLine As New ArrayList
        Dim OutExLine As New ArrayList
        Dim BLines As New ArrayList
        Dim InLine As New ArrayList
        Dim ExLine As New ArrayList
        Dim P As New xPipePoint(0, 0)
        Dim Ps As New ArrayList
        Dim GP As New xPoint(0, 0, 0)
        Dim OffSetPl As New xPolyline
        Dim Pl As New xPolyline
        Dim Tho As Double
        ' RoS stays 0 when Rotation is already pi, so the shift and its undo at the end become
        ' no-ops.
        Dim RoS As Double = 0
        Dim InR, ExR As Double
        Tho = 0
        InR = OutDiameter / 2
        ExR = InR - Thickness
        OutLines = OutPutLines(Stp)
        If OutLines.Count = 2 Then
            InLine = OutLines(0)
            ExLine = OutLines(1)
            If Rotation <> pi Then
                ' Moves every angle so that Rotation maps to pi. The projected profile, centred
                ' near Rotation, then lies around pi and away from the 0/2π wrap of Set0toPi2, so
                ' the unrolled outline does not split. For Rotation = pi/2, RoS = pi/2.
                RoS = pi - Rotation
                For Each P In InLine
                    P.Ang = Set0toPi2(P.Ang + RoS)
                Next
                For Each P In ExLine
                    P.Ang = Set0toPi2(P.Ang + RoS)
                Next
            End If
            ' The bevel is sampled at angle 0 only. It gives one axial shift for the whole loop:
            ' Thickness × tan(bevel), reduced by Offset. With tan = 0.2, thickness 5 and Offset
            ' 0.3, Tho = 0.7.
            Dim Bev As Double = Bevel.GetBevelByAng(0)
            Tho = Thickness * Math.Tan(Bev)
            Tho -= Offset
            ' Dynamic bevels start from the index-0 line and fixation bevels from the index-1
            ' line, but both are unrolled at InR. Any other bevel type leaves Ps empty.
            If Bevel.Type = BevelType.DynamicBevel Then
                For Each P In InLine
                    ' The reverse conversion below takes X as the distance and Y divided by InR as
                    ' the angle, so the unrolled plane has distance on X and arc length on Y.
                    GP = P.TransferToPoint(InR)
                    Ps.Add(GP)
                Next
            ElseIf Bevel.Type = BevelType.FixationBevel Then
                For Each P In ExLine
                    GP = P.TransferToPoint(InR)
                    Ps.Add(GP)
                Next
            End If
            OffSetPl = New xPolyline
            OffSetPl.Points = Ps
            OffSetPl.Closed = True
            ' Tho is used as is for a counterclockwise loop and negated otherwise, so the offset
            ' shifts the same way whichever direction the points run.
            If Graphic.Isconterclockwise(Ps) Then
            Else
                Tho = Tho * -1
            End If
            OffSetPl = OffSetPl.Offset(Tho)
            Ps = OffSetPl.Points
            For Each GP In Ps
                P = New xPipePoint(GP.Y / InR, GP.X)
                OutInLine.Add(P)
            Next
            ' The second line is unrolled at ExR and offset by -Offset only, with no bevel term.
            ' It uses the same winding sign rule.
            Ps = New ArrayList
            For Each P In ExLine
                GP = P.TransferToPoint(ExR)
                Ps.Add(GP)
            Next
            OffSetPl = New xPolyline
            OffSetPl.Points = Ps
            OffSetPl.Closed = True
            Dim ExOffset As Double = Offset * -1
            If Graphic.Isconterclockwise(Ps) Then
            Else
                ExOffset = ExOffset * -1
            End If
            OffSetPl = OffSetPl.Offset(ExOffset)
            Ps = OffSetPl.Points
            For Each GP In Ps
                P = New xPipePoint(GP.Y / ExR, GP.X)
                OutExLine.Add(P)
            Next
        End If
        If OutInLine.Count > 0 And OutExLine.Count > 0 Then
            If OutInLine.Count > OutExLine.Count Then
                For C As Long = OutInLine.Count - 1 To OutExLine.Count Step -1
                    OutInLine.RemoveAt(C)
                Next
            End If
            ' Undoes the RoS shift, wrapping back into the 0..2π range.
            For Each P In OutInLine
                P.Ang = Set0toPi2(P.Ang - RoS)
            Next
            For Each P In OutExLine
                P.Ang = Set0toPi2(P.Ang - RoS)
            Next
            BLines.Add(OutInLine)
            BLines.Add(OutExLine)
        End If
        Return BLines
    End Function
    ''' <summary>
    ''' Always returns two lists, which may be empty: index 0 on radius OD/2 and index 1 on radius
    ''' OD/2 - Thickness. The lists are paired point by point at the same distance.
    ''' </summary>
    Public Function OutPutLines(Optional ByVal Stp As Double = 1) As ArrayList
        Dim OutLines As New ArrayList
        Dim InLine As New ArrayList
        Dim ExLine As New ArrayList
        Dim GP, GP6_ As New xPoint(0, 0, 0)
        Dim OutP, InP As New xPoint(0, 0, 0)
        Dim Ang As Double
        Dim InR, ExR As Double
        InR = OutDiameter / 2
        ExR = InR - Thickness
        Dim InCir As New xCircle(0, 0, OutDiameter / 2)
        Dim ExCir As New xCircle(0, 0, OutDiameter / 2 - Thickness)
        Dim NewP As New xPipePoint(0, 0)
        If Shape.Points.Count > 1 Then
            _Shape.GetMaxpAndMinp(OutP, InP)
            ' The outline's extreme heights minus the offset must stay within OD/2 - Thickness.
            ' Otherwise a message is shown and both lists come back empty.
            If Math.Abs(OutP.Y - _OffsetDis) > OutDiameter / 2 - Thickness Or Math.Abs(InP.Y - _OffsetDis) > OutDiameter / 2 - Thickness Then
                MsgBox(MyLanguage.GetString(7, 3, 71), , MyLanguage.GetString(7, 3, 70))
            Else
                ' Samples the outline every Stp along its length and drops the first sample.
                Dim Ps As ArrayList = _Shape.GetSplitPoints(Stp)
                Ps.RemoveAt(0)
                Dim X, Y As Double
                For Each GP In Ps
                    ' Axial position is outline X plus DisWithStart, and height across the pipe is
                    ' outline Y minus OffsetDis.
                    GP6_ = New xPoint(GP.X + DisWithStart, GP.Y - OffsetDis, 0)
                    Y = GP6_.Y
                    ' Takes the positive root, the point where height Y meets the circle on its +X
                    ' side. The radius check above keeps |Y| within ExR, so both roots are real.
                    ' With OD 114.3 and Y = 0, X = 57.15 here and 52.15 below when thickness is 5.
                    X = Math.Sqrt(InR * InR - Y * Y)
                    Ang = InCir.PointToAng(New xPoint(X, Y, 0)) + Rotation
                    Ang = Set0toPi2(Ang)
                    NewP = New xPipePoint(Ang, GP6_.X)
                    InLine.Add(NewP)
                    X = Math.Sqrt(ExR * ExR - Y * Y)
                    Ang = ExCir.PointToAng(New xPoint(X, Y, 0)) + Rotation
                    Ang = Set0toPi2(Ang)
                    NewP = New xPipePoint(Ang, GP6_.X)
                    ExLine.Add(NewP)
                Next
            End If
        End If
        OutLines.Add(InLine)
        OutLines.Add(ExLine)
        Return OutLines
    End Function
    Public Sub CreateBasePoints(Optional ByVal Stp As Double = 1)
    End Sub
    Public Sub CreateBasePointsWithBevel(Optional ByVal Stp As Double = 1)
    End Sub
    ''' <summary>
    ''' Builds the final cutting path. Lead-in and lead-out points are added to both lists,
    ''' _CuttingLength and _SpaceLength are set, and NowP moves to the path end. Any exception stops
    ''' the work and returns Lines as built so far, which can be empty.
    ''' </summary>
    Public Function GetCuttingLines(ByRef NowP As xPipePoint,
                                    Optional ByVal Stp As Double = 1,
                                    Optional ByVal LeadInLen As Double = 8,
                                    Optional ByVal LeadOutLen As Double = 8,
                                    Optional ByVal Offset As Double = 0) As ArrayList
        Dim Lines As New ArrayList
        Dim BaseLine As New ArrayList
        Try
            Dim RoS As Double = 0
            If Rotation <> pi Then
                RoS = pi - Rotation
            End If
            ' The bevel lines come back unshifted, so RoS is applied again here and lead
            ' directions are worked out with the profile around pi.
            Dim OutLines As ArrayList = OutPutLinesWithBevel(Stp, Offset)
            If OutLines.Count = 2 Then
                Dim InLine As ArrayList = OutLines(0)
                Dim ExLine As ArrayList = OutLines(1)
                For Each P As xPipePoint In InLine
                    P.Ang = Set0toPi2(P.Ang + RoS)
                Next
                For Each P As xPipePoint In ExLine
                    P.Ang = Set0toPi2(P.Ang + RoS)
                Next
                ' The winding decides which side of the path the lead lines turn towards.
                Dim IsCCW As Boolean = Me.IsCCW(InLine)
                If InLine.Count > 0 Then
                    Dim Pp As xPipePoint
                    Dim P As xPoint
                    ' The plane copy at OutRadius is built only when a lead is requested. Lead
                    ' directions are measured on it.
                    If LeadInLen > 0 Or LeadOutLen > 0 Then
                        For Each Pp In InLine
                            P = Pp.TransferToPoint(OutRadius)
                            BaseLine.Add(P)
                        Next
                    End If
                    If LeadInLen > 0 Then
                        Dim P1, P2, P3, P4 As xPoint
                        ' P1 is the start, P3 the next point and P2 the second-to-last point,
                        ' which is taken as the point before the start. Dang is the turn from the
                        ' incoming direction P2→P1 to the outgoing direction P1→P3, normalised to
                        ' [0, 2π).
                        P2 = BaseLine(BaseLine.Count - 2)
                        P1 = BaseLine(0)
                        P3 = BaseLine(1)
                        Dim Ang, IPAng, Dang As Double
                        Ang = P1.GetAngle(P3)
                        IPAng = P2.GetAngle(P1)
                        Dang = Set0toPi2(Ang - IPAng)
                        If IsCCW Then
                            ' A nearly straight turn, within 0.0175 of 0 or 2π, gets the same 2π/3
                            ' rotation as any turn up to pi. Larger turns get pi/2 above the
                            ' constant and pi/3 between pi and it. The sign follows the winding.
                            If Dang <= 0.0175 Or Math.Abs(Dang - pi * 2) <= 0.0175 Then
                                Ang = Set0toPi2(Ang + pi * 2 / 3)
                            ElseIf Dang <= pi Then
                                Ang = Set0toPi2(Ang + pi * 2 / 3)
                            ElseIf Dang > 5.183627878423159 Then
                                Ang = Set0toPi2(Ang + pi / 2)
                            Else
                                Ang = Set0toPi2(Ang + pi / 3)
                            End If
                        Else
                            If Dang <= 0.0175 Or Math.Abs(Dang - pi * 2) <= 0.0175 Then
                                Ang = Set0toPi2(Ang - pi * 2 / 3)
                            ElseIf Dang <= pi Then
                                Ang = Set0toPi2(Ang - pi * 2 / 3)
                            ElseIf Dang > 5.183627878423159 Then
                                Ang = Set0toPi2(Ang - pi / 2)
                            Else
                                Ang = Set0toPi2(Ang - pi / 3)
                            End If
                        End If
                        P4 = P1.Polar(Ang, LeadInLen)
                        Pp = New xPipePoint(P4.Y / OutRadius, P4.X)
                        Pp.Ang = Set0toPi2(Pp.Ang + RoS)
                        ' The lead point goes at the front of both lists, so InLine and ExLine
                        ' stay paired by index and share the same entry.
                        InLine.Insert(0, Pp)
                        ExLine.Insert(0, Pp)
                    End If
                    If LeadOutLen > 0 Then
                        Dim P1, P2, P3, P4 As xPoint
                        ' P3 is the end, P1 the point before it, and P2 the second point. Dang is
                        ' measured from the last segment's direction to the direction from the end
                        ' back to P2.
                        P2 = BaseLine(1)
                        P1 = BaseLine(BaseLine.Count - 2)
                        P3 = BaseLine(BaseLine.Count - 1)
                        Dim Ang, IPAng, Dang As Double
                        Ang = P1.GetAngle(P3)
                        IPAng = P3.GetAngle(P2)
                        Dang = Set0toPi2(IPAng - Ang)
                        If IsCCW Then
                            ' The turn cases mirror the lead-in with different rotations: 2π/5 up
                            ' to pi, pi/2 above the constant, and 2π/3 between.
                            If Dang <= 0.0175 Or Math.Abs(Dang - pi * 2) <= 0.0175 Then
                                Ang = Set0toPi2(Ang + pi * 2 / 5)
                            ElseIf Dang <= pi Then
                                Ang = Set0toPi2(Ang + pi * 2 / 5)
                            ElseIf Dang > 5.183627878423159 Then
                                Ang = Set0toPi2(Ang + pi / 2)
                            Else
                                Ang = Set0toPi2(Ang + pi * 2 / 3)
                            End If
                        Else
                            If Dang <= 0.0175 Or Math.Abs(Dang - pi * 2) <= 0.0175 Then
                                Ang = Set0toPi2(Ang - pi * 2 / 5)
                            ElseIf Dang <= pi Then
                                Ang = Set0toPi2(Ang - pi * 2 / 5)
                            ElseIf Dang > 5.183627878423159 Then
                                Ang = Set0toPi2(Ang - pi / 2)
                            Else
                                Ang = Set0toPi2(Ang - pi * 2 / 3)
                            End If
                        End If
                        P4 = P3.Polar(Ang, LeadOutLen)
                        Pp = New xPipePoint(P4.Y / OutRadius, P4.X)
                        Pp.Ang = Set0toPi2(Pp.Ang + RoS)
                        InLine.Add(Pp)
                        ExLine.Add(Pp)
                    End If
                    ' Normalises and then subtracts RoS without wrapping again, so angles can end
                    ' up negative. 0.2 with RoS = pi/2 gives about -1.371.
                    For Each Pp In InLine
                        Pp.Ang = Set0toPi2(Pp.Ang) - RoS
                    Next
                    For Each Pp In ExLine
                        Pp.Ang = Set0toPi2(Pp.Ang) - RoS
                    Next
                End If
                Lines.Add(InLine)
                Lines.Add(ExLine)
                If InLine.Count > 0 Then
                    Dim P1, P2 As xPoint, Pp As xPipePoint
                    _CuttingLength = 0
                    ' The cutting length is the sum of straight segment lengths in the unrolled
                    ' plane (Dis, Ang × OutRadius). Points (0, 0) and (3, 4) add 5.
                    For I As Integer = 1 To InLine.Count - 1
                        Pp = InLine(I - 1)
                        P1 = New xPoint(Pp.Dis, Pp.Ang * OutRadius, 0)
                        Pp = InLine(I)
                        P2 = New xPoint(Pp.Dis, Pp.Ang * OutRadius, 0)
                        _CuttingLength += P1.Distance(P2)
                    Next
                    _SpaceLength = 0
                    ' The space length is the straight unrolled distance from NowP to the first
                    ' path point.
                    P1 = New xPoint(NowP.Dis, NowP.Ang * OutRadius, 0)
                    Pp = InLine(0)
                    P2 = New xPoint(Pp.Dis, Pp.Ang * OutRadius, 0)
                    _SpaceLength = P1.Distance(P2)
                    ' Advances NowP to the path end, so the next shape's space length starts
                    ' there.
                    NowP = InLine(InLine.Count - 1)
                End If
            End If
        Catch ex As Exception

        End Try
        Return Lines
    End Function
    ''' <summary>
    ''' Emits one optional rapid move, the tool-on block, one feed move per remaining point, and the
    ''' tool-off block. _CuttingNums records each point's distance, angle and clamped B and C in
    ''' radians. Any exception empties the result.
    ''' </summary>
    Public Function GetGcodes(ByRef NowP As xPipePoint,
                           ByRef Gt As xGcodeType,
                           Optional ByVal LeadInLen As Double = 8,
                           Optional ByVal LeadOutLen As Double = 8,
                           Optional ByVal Spd As Double = 1000,
                           Optional ByVal Offset As Double = 0) As ArrayList
        Dim Gcodes As New ArrayList
        Dim Ps As New ArrayList
        Dim P As New xPipePoint(0, 0)
        ' This is the separator placed between words, either a space or empty. Gt.XsWs is the
        ' rounding digit count.
        Dim XsWs As String = ""
        Try
            _CuttingNums = New ArrayList
            If Gt.HaveSpace Then
                XsWs = " "
            End If
            ' GetCuttingLines is given a local point at zero rather than NowP, so its space length
            ' is measured from there. NowP is only used by SetLinesAng and the rapid move.
            Dim Lines As ArrayList = GetCuttingLines(P, Gt.LenStp, LeadInLen, LeadOutLen, Offset)
            SetLinesAng(Lines, NowP)
            If Lines.Count = 2 Then
                Dim InLine As ArrayList = Lines(0)
                Dim ExLine As ArrayList = Lines(1)
                ' Both lists are passed together so they keep the same count and pairing used by
                ' the loop below.
                DeleteFutilityPoint(InLine, ExLine)
                Dim Pp, Pp_Before As xPipePoint
                Dim X, Y, B, C, F As Double
                Dim Str As String
                If InLine.Count > 0 Then
                    Pp = InLine(0)
                    ' The rapid move is written only when the start differs exactly from NowP. It
                    ' always carries B = 0 and C = 0.
                    If NowP.Ang <> Pp.Ang Or NowP.Dis <> Pp.Dis Then
                        X = Math.Round(Pp.Dis * Gt.X_Scale, Gt.XsWs)
                        If Gt.YisAng Then
                            Y = Math.Round(General.Rtoa(Pp.Ang), Gt.XsWs)
                        Else
                            Y = Math.Round(Pp.Ang * OutRadius, Gt.XsWs)
                        End If
                        B = 0
                        C = 0
                        If Gt.IsLToR = False Then
                            X = X * -1
                            B = B * -1
                        End If
                        If Gt.IsCCW = False Then
                            Y = Y * -1
                            C = C * -1
                        End If
                        ' C is written only when both rotary axes exist. Without a B axis, only X
                        ' and Y are written even if HaveCRot is set.
                        If Gt.HaveBRot And Gt.HaveCRot Then
                            Str = Gt.G00str & XsWs &
                        Gt.X_str & X.ToString & XsWs & Gt.Y_str & Y.ToString & XsWs &
                        Gt.B_str & B.ToString & XsWs & Gt.C_str & C.ToString
                        ElseIf Gt.HaveBRot Then
                            Str = Gt.G00str & XsWs &
                        Gt.X_str & X.ToString & XsWs & Gt.Y_str & Y.ToString & XsWs &
                        Gt.B_str & B.ToString
                        Else
                            Str = Gt.G00str & XsWs &
                        Gt.X_str & X.ToString & XsWs & Gt.Y_str & Y.ToString
                        End If
                        Gcodes.Add(Str)

                        Ps = New ArrayList
                        Ps.Add(Pp.Dis)
                        Ps.Add(Pp.Ang)
                        Ps.Add(0.0)
                        Ps.Add(0.0)
                        _CuttingNums.Add(Ps)
                    End If
                    Gcodes.AddRange(Gt.CuttingToolsON)
                    ' Point 0 is reached by the rapid move. Each later point pairs InLine(I) with
                    ' ExLine(I), despite the variable name Pp_Before.
                    For I As Long = 1 To InLine.Count - 1
                        Pp = InLine(I)
                        Pp_Before = ExLine(I)
                        Ps = New ArrayList
                        Ps.Add(Pp.Dis)
                        Ps.Add(Pp.Ang)

                        ' The tilt comes from the axial gap between the paired points across the
                        ' wall. A gap of 1 with thickness 5 gives atan(0.2) ≈ 0.197 rad.
                        B = Math.Atan((Pp.Dis - Pp_Before.Dis) / Thickness)
                        C = OutAngAndInAngToCang(Pp.Ang, Pp_Before.Ang)

                        ' The recorded values are clamped in radians before any direction flips,
                        ' so they can differ in sign from the written words.
                        Ps.Add(Math.Max(Math.Min(B, Gt.BRotMaxAng), Gt.BRotMinAng))
                        Ps.Add(Math.Max(Math.Min(C, Gt.CRotMaxAng), Gt.CRotMinAng))
                        _CuttingNums.Add(Ps)

                        ' Flips B for this flag before clamping, and again below when IsLToR is
                        ' False, so both flags together cancel.
                        If Gt.BRotFXIsLToR = False Then
                            B = B * -1
                        End If
                        If B > 0 Then
                            ' The rounded Rtoa value is capped by Rtoa of the matching limit.
                            ' Positive values use the max and non-positive values use the min.
                            B = Math.Min(Math.Round(General.Rtoa(B), Gt.XsWs), General.Rtoa(Gt.BRotMaxAng))
                        Else
                            B = Math.Max(Math.Round(General.Rtoa(B), Gt.XsWs), General.Rtoa(Gt.BRotMinAng))
                        End If
                        If Gt.CRotFXIsCCW = False Then
                            C = C * -1
                        End If
                        If C > 0 Then
                            C = Math.Min(Math.Round(General.Rtoa(C), Gt.XsWs), General.Rtoa(Gt.CRotMaxAng))
                        Else
                            C = Math.Max(Math.Round(General.Rtoa(C), Gt.XsWs), General.Rtoa(Gt.CRotMinAng))
                        End If

                        X = Math.Round(Pp.Dis * Gt.X_Scale, Gt.XsWs)
                        If Gt.IsLToR = False Then
                            X = X * -1
                            B = B * -1
                        End If
                        If Gt.YisAng Then
                            Y = Math.Round(General.Rtoa(Pp.Ang), Gt.XsWs)
                        Else
                            Y = Math.Round(Pp.Ang * OutRadius, Gt.XsWs)
                        End If
                        If Gt.IsCCW = False Then
                            Y = Y * -1
                            C = C * -1
                        End If
                        ' The last point feeds at Spd. Other points scale Spd by
                        ' GetAngleDifferenceNum over the previous, current and next points.
                        F = Spd
                        If I < InLine.Count - 1 Then
                            F = GetAngleDifferenceNum(InLine(I - 1), InLine(I), InLine(I + 1)) * Spd
                        End If
                        F = Math.Round(F, Gt.XsWs)
                        If Gt.HaveBRot And Gt.HaveCRot Then
                            Str = Gt.G01str & XsWs &
                                       Gt.X_str & X.ToString & XsWs & Gt.Y_str & Y.ToString & XsWs &
                                       Gt.B_str & B.ToString & XsWs & Gt.C_str & C.ToString & XsWs & Gt.F_Str & F.ToString
                        ElseIf Gt.HaveBRot Then
                            Str = Gt.G01str & XsWs &
                                       Gt.X_str & X.ToString & XsWs & Gt.Y_str & Y.ToString & XsWs &
                                       Gt.B_str & B.ToString & XsWs & Gt.F_Str & F.ToString
                        Else
                            Str = Gt.G01str & XsWs &
                                       Gt.X_str & X.ToString & XsWs & Gt.Y_str & Y.ToString & XsWs &
                                       Gt.F_Str & F.ToString
                        End If
                        Gcodes.Add(Str)
                    Next
                    Gcodes.AddRange(Gt.CuttingToolsOFF)
                    ' NowP ends at the last emitted point, so the next shape's rapid move starts
                    ' from there.
                    NowP = Pp
                End If
            End If
        Catch ex As Exception
            Gcodes.Clear()
        End Try
        Return Gcodes
    End Function
End Class
