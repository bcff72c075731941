''' <summary>
''' Describes a pipe cut made of flat outline polylines, and turns those outlines into cutting paths
''' and G-code. OutPutLines maps each outline point onto the pipe: X plus DisWithStart becomes the
''' distance along the pipe, and Y divided by the outer radius plus Rotation becomes the angle. This
''' gives a pair of point lists per outline. GetCuttingLines shifts those angles by π minus
''' Rotation, adds lead-in and lead-out points, and records the cutting and idle lengths. GetGcodes
''' then emits each pair as a rapid move, tool-on codes, feed moves with B and C angles, and
''' tool-off codes. ToStrings and FromStrings write and read the shape as keyed text lines with
''' nested polyline and bevel blocks.
''' </summary>
Public Class xFlower
    Inherits xPipeShape

    ''' <summary>
    ''' Outlines are xPolyline objects in flat coordinates, with X along the pipe and Y as arc
    ''' length on the outer surface; each one yields one pair of lists in OutPutLines.
    ''' </summary>
    Private _Shapes As New ArrayList
    Sub New(Optional ByVal OD_ As Double = 114.3, Optional ByVal T_ As Double = 5.0, Optional ByVal Ro_ As Double = Math.PI / 2, Optional ByVal Ds_ As Double = 200)

        MyBase.New(OD_, T_, Ro_, Ds_)
        _Type = ShapeType.FLower
        ' A new shape starts with a single circle of radius 25, centred on the origin, as its
        ' outline.
        _Shapes.Add(New xCircle(0, 0, 25).ToPolyline)
        '******************默认为没有R
        Bevel.Type = BevelType.FixationBevel
        Bevel.F_Bevel = 0
        '******************默认为没有R
    End Sub
    Sub New(ByVal S As xPipeShape)
        MyBase.New(S)
        _Type = ShapeType.FLower
        ' Outlines are copied one polyline at a time only when the source is an xFlower; from any
        ' other shape the list stays empty, without the default circle.
        If TypeOf S Is xFlower Then
            For Each Pl As xPolyline In CType(S, xFlower).Shapes
                _Shapes.Add(New xPolyline(Pl))
            Next
        End If
    End Sub
    ''' <summary>
    ''' Like xOpen: the outlines are turned half a turn about their origin together with the base
    ''' reverse.
    ''' </summary>
    Overloads Sub Reverse()
        MyBase.Reverse()
        For i As Integer = 0 To _Shapes.Count - 1
            _Shapes(i) = CType(_Shapes(i), xPolyline).Rotation(New xPoint(0, 0, 0), Math.PI)
        Next
    End Sub
    Public Property Shapes() As ArrayList
        Get
            ' Returns the live list, so a caller that adds or removes outlines changes this shape
            ' directly; OutPutLines reads it again on every call.
            Return _Shapes
        End Get
        Set(ByVal Value As ArrayList)
            _Shapes = Value
        End Set
    End Property

    Overloads Function ToString() As String
        ' Joins the type, Rotation passed through General.Rtoa, and DisWithStart with commas, each
        ' number rounded to 3 decimals.
        Return _Type.ToString & "," & Math.Round(General.Rtoa(Rotation), 3).ToString & "," & Math.Round(DisWithStart, 3).ToString
    End Function
    Overloads Function ToStrings() As ArrayList
        '返回数组是STRING类型，可以以TXT直接保存在文件中
        Dim Strs As New ArrayList
        ' Lines are written as START_FLOWER, keyed lines, one block per outline, NOTE, the bevel
        ' block and END_FLOWER; FromStrings accepts the keys in any order and skips both markers.
        Strs.Add("START_FLOWER")
        Strs.Add("SHAPE_TYPE:" & _Type.ToString)
        '*************型钢主要用到两个参数***********************************
        Strs.Add("OUTDIAMETER:" & OutDiameter.ToString)
        Strs.Add("THICKNESS:" & Thickness.ToString)
        '*************型钢主要用到两个参数***********************************
        Strs.Add("ROTATION:" & Rotation.ToString)
        Strs.Add("DISTANCE_FROM_SP:" & DisWithStart.ToString)
        For Each es As xPolyline In _Shapes
            Strs.AddRange(es.ToStrings)
        Next
        Strs.Add("NOTE:" & Note)
        Strs.AddRange(Bevel.ToStrings)

        Strs.Add("END_FLOWER")
        Return Strs
    End Function
    ''' <summary>
    ''' Scans both lists from OutPutLinesWithBevel with step 1 for the points with the largest and
    ''' smallest Dis. Points are returned only when there are exactly two lists, which means one
    ''' outline; with no outlines or several, the result is empty.
    ''' </summary>
    Function GetMaxpAndMinp() As ArrayList
        '该数组中包括2个点，第一个为最大点，第二个为最小点
        Dim Points As New ArrayList
        ' The sentinels ±10^200 make the first scanned point replace both; the returned items are
        ' the point objects taken from the lists.
        Dim MaxPt As New xPipePoint(0, -10 ^ 200)
        Dim MinPt As New xPipePoint(0, 10 ^ 200)
        Dim Ls2 As ArrayList = OutPutLinesWithBevel(1)
        If Ls2.Count = 2 Then
            Dim ls0 As ArrayList = Ls2(0)
            Dim ls1 As ArrayList = Ls2(1)
            For Each pt As xPipePoint In ls0
                If pt.Dis > MaxPt.Dis Then
                    MaxPt = pt
                End If
                If pt.Dis < MinPt.Dis Then
                    MinPt = pt
                End If
            Next
            For Each pt As xPipePoint In ls1
                If pt.Dis > MaxPt.Dis Then
                    MaxPt = pt
                End If
                If pt.Dis < MinPt.Dis Then
                    MinPt = pt
                End If
            Next
            Points.Add(MaxPt)
            Points.Add(MinPt)
        End If
        Return Points
    End Function
    Overloads Sub FromStrings(ByVal Strs As ArrayList)
        ' IsWork names the open block. While it is set, each non-empty line goes into Slist until
        ' the matching END line hands the whole block to the bevel or to a new polyline.
        Dim IsWork As String = ""
        Dim Slist As New ArrayList
        _Shapes = New ArrayList
        For Each Str As String In Strs
            Select Case Str
                Case "START_BEVEL"
                    Slist = New ArrayList
                    Slist.Add(Str)
                    IsWork = "BEVEL"
                Case "END_BEVEL"
                    Slist.Add(Str)
                    IsWork = ""
                    _Bevel.FromStrings(Slist)
                Case "START_POLYLINE"
                    Slist = New ArrayList
                    Slist.Add(Str)
                    IsWork = "POLYLINE"
                Case "END_POLYLINE"
                    Dim pLine As New xPolyline
                    Slist.Add(Str)
                    IsWork = ""
                    pLine.FromStrings(Slist)
                    ' The loaded polylines replace those in _Shapes, such as the default circle
                    ' added by New.
                    _Shapes.Add(pLine)
                ' Empty lines are dropped everywhere, even inside a block.
                Case ""
                Case Else
                    ' Top-level lines, START_FLOWER and END_FLOWER included, are split into key
                    ' and value; keys not listed below are ignored.
                    If IsWork = "" Then
                        ' Split on ":" puts the key in strs2(0) and the value in strs2(1). Any
                        ' further colon-separated parts are ignored, except in a note.
                        Dim strs2() As String = Split(Str, ":")
                        Select Case strs2(0)
                            Case "SHAPE_TYPE"
                                ' The stored value is not read; the type is set to FLower whatever
                                ' it says.
                                _Type = ShapeType.FLower
                            Case "OUTDIAMETER"
                                '*************型钢主要用到两个参数***********************************
                                If strs2.Count > 1 Then OutDiameter = Val(strs2(1))
                            Case "THICKNESS"
                                If strs2.Count > 1 Then Thickness = Val(strs2(1))
                                '*************型钢主要用到两个参数***********************************
                            Case "ROTATION"
                                If strs2.Count > 1 Then Rotation = Val(strs2(1))
                            Case "DISTANCE_FROM_SP"
                                If strs2.Count > 1 Then DisWithStart = Val(strs2(1))
                            Case "NOTE"
                                ' Mid from position 6 keeps the whole text after "NOTE:"; for
                                ' example, "NOTE:a:b" gives "a:b".
                                If strs2.Count > 1 Then Note = Mid(Str, Len("NOTE:") + 1)
                        End Select
                    Else
                        Slist.Add(Str)
                    End If
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Returns the result of OutPutLines unchanged; GetMaxpAndMinp and GetCuttingLines both go
    ''' through this function.
    ''' </summary>
    Function OutPutLinesWithBevel(Optional ByVal Stp As Double = 1) As ArrayList
        '输出两条曲线，一条为雨脊线，一条为雨谷线，最后的角度以顺时针旋转。
        '这两条线没有尖角，顺序一样
        '输出数组中为每条线的角度和距离 角度以顺时针为正
        '使用时，各点的距离不要大于90必须要求所有的曲线 都从角度0开始
        Return OutPutLines(Stp)
    End Function
    ''' <summary>
    ''' The result holds two lists per outline, inner then outer, so its count is twice Shapes.Count
    ''' and pair k belongs to outline k. Both lists of a pair hold equal points as separate objects,
    ''' so later code can change one list without the other.
    ''' </summary>
    Function OutPutLines(Optional ByVal Stp As Double = 1) As ArrayList
        Dim Lss As New ArrayList
        Dim Ols As New ArrayList
        Dim Ils As New ArrayList
        Dim Op As New xPoint(0, 0, 0)
        Dim Op2 As New xPoint(0, 0, 0)
        Dim MaxP As New xPoint(0, 0, 0)
        Dim MinP As New xPoint(0, 0, 0)
        Dim OR2, IR2 As Double
        OR2 = OutDiameter / 2
        IR2 = OR2 - Thickness
        Dim cir As New xCircle(0, 0, OutDiameter / 2)
        Dim cir2 As New xCircle(0, 0, OutDiameter / 2 - Thickness)
        Dim PsTem As New xPipePoint(0, 0)
        For Each l3 As xPolyline In Shapes
            If l3.Points.Count > 1 Then
                l3.GetMaxpAndMinp(MaxP, MinP)
                ' Points are split off at spacing Stp along the outline.
                Dim Ps As ArrayList = l3.GetSplitPoints(Stp)
                ' The first split point is dropped, so each list begins at the second point.
                Ps.RemoveAt(0)
                Ils = New ArrayList
                Ols = New ArrayList
                For Each pzz As xPoint In Ps
                    Op = New xPoint(pzz.X + DisWithStart, pzz.Y, 0)
                    ' Example: OutDiameter 114.3 gives OR2 57.15. A point with X 10 and Y 89.77,
                    ' with DisWithStart 200, maps to Dis 210 and angle 89.77/57.15 + Rotation ≈
                    ' π/2 + π/2 = π at the default Rotation.
                    Dim RTem As Double = pzz.Y / OR2 + Rotation
                    RTem = Graphic.Set0toPi2(RTem)
                    Ils.Add(New xPipePoint(RTem, Op.X))
                    Ols.Add(New xPipePoint(RTem, Op.X))
                Next

            End If
            Lss.Add(Ils)
            Lss.Add(Ols)
        Next
        Return Lss
    End Function

    ''' <summary>
    ''' Builds the cutting path for each outline. Each pair is shifted in angle, extended by a
    ''' lead-in and a lead-out point, then shifted back, and the point lists are changed in place.
    ''' _CuttingLength and _SpaceLength end up describing the last outline with points. NowP moves
    ''' to each outline's last point, so each idle length is measured from where the previous
    ''' outline ended.
    ''' </summary>
    Overloads Function GetCuttingLines(ByRef NowP As xPipePoint, Optional ByVal Stp As Double = 1, Optional ByVal LeadInLen As Double = 8, Optional ByVal LeadOutLen As Double = 8) As ArrayList
        '获得雨脊线和雨谷线控制点，起始点为顶部0度，NowP到此角度需要的顺时针旋转角度 为切割需要的角度
        '输出的内容类型为XPIPEPOINT 雨脊点角度为切割角度，距离为长度,雨谷点角度为切割角度，距离为雨脊线上的点
        Dim Lss As New ArrayList
        Dim Ols As ArrayList
        Dim Ils As New ArrayList
        Dim RotTemDis As Double = 0
        ' Any exception ends the work and gives no lines, rather than some of the outlines.
        Try
            '这个需要使用系统来定，在一体机中就要@ = 180，但是在这个与回转台的系统中，就需要旋转角度，保证雨脊线在0角上
            If Rotation <> Math.PI Then RotTemDis = Math.PI - Rotation
            Ols = OutPutLinesWithBevel(Stp)
            If Ols.Count >= 2 Then
                ' Pairs are read two at a time as OutPutLines built them: index x is the inner
                ' list and x+1 the outer list.
                For x As Long = 0 To Ols.Count - 1 Step 2
                    Dim Ils2 As ArrayList = Ols(x)
                    Dim Ols2 As ArrayList = Ols(x + 1)
                    Ils = New ArrayList
                    For Each Pz1 As xPipePoint In Ils2
                        Pz1.Ang = Graphic.Set0toPi2(Pz1.Ang + RotTemDis)
                    Next
                    For Each Pz1 As xPipePoint In Ols2
                        Pz1.Ang = Graphic.Set0toPi2(Pz1.Ang + RotTemDis)
                    Next
                    ' The winding of the shifted path is taken before any lead points are added,
                    ' and it decides which side the lead-in and lead-out turn to.
                    Dim IsAntiClock As Boolean = Me.IsCCW(Ils2)
                    If Ils2.Count > 0 Then
                        ' Ils gets flat xy copies of the path points, made by TransferToPoint at
                        ' OutRadius; the lead directions are measured on these copies.
                        If LeadInLen > 0 Or LeadOutLen > 0 Then
                            For Each Pt As xPipePoint In Ils2
                                Dim Pt2 As xPoint = Pt.TransferToPoint(OutRadius)
                                Ils.Add(Pt2)
                            Next
                        End If
                        '方向为从第一个点和第二个点的方向，而第一个点与最后一个点构成的方向则为后续点到首点的方向
                        '而第二点则为第一点到第二点的方向
                        If LeadInLen > 0 Then
                            Dim P1, P2, P3 As xPoint
                            ' P1 is the first point, P3 the second and P2 the second-to-last. With
                            ' fewer than two points the index is out of range, and the catch then
                            ' returns no lines at all.
                            P2 = Ils(Ils.Count - 2)
                            P1 = Ils(0)
                            P3 = Ils(1)
                            Dim Ag, Ag2, Ag3 As Double
                            Ag = P1.GetAngle(P3)
                            Ag2 = P2.GetAngle(P1)
                            ' Ag3 is the turn from the closing direction P2→P1 to the starting
                            ' direction P1→P3. Example: if both point along 0, Ag3 is 0, which is
                            ' within 0.0175 of straight, so a CCW path starts its lead-in at Ag +
                            ' 2π/3, 120° off the first segment.
                            Ag3 = Graphic.Set0toPi2(Ag - Ag2)
                            If IsAntiClock Then
                                If Ag3 <= 0.0175 Or Math.Abs(Ag3 - 2 * Math.PI) <= 0.0175 Then
                                    Ag = Graphic.Set0toPi2(Ag + 2 * Math.PI / 3)
                                ElseIf Ag3 <= Math.PI Then
                                    Ag = Graphic.Set0toPi2(Ag + 2 * Math.PI / 3)
                                ElseIf Ag3 > Math.PI * 0.825 * 2 Then
                                    Ag = Graphic.Set0toPi2(Ag + Math.PI / 2)
                                Else
                                    Ag = Graphic.Set0toPi2(Ag + Math.PI / 3)
                                End If
                            Else
                                If Ag3 <= 0.0175 Or Math.Abs(Ag3 - 2 * Math.PI) <= 0.0175 Then
                                    Ag = Graphic.Set0toPi2(Ag - 2 * Math.PI / 3)
                                ElseIf Ag3 <= Math.PI Then
                                    Ag = Graphic.Set0toPi2(Ag - 2 * Math.PI / 3)
                                ElseIf Ag3 > Math.PI * 0.825 * 2 Then
                                    Ag = Graphic.Set0toPi2(Ag - Math.PI / 2)
                                Else
                                    Ag = Graphic.Set0toPi2(Ag - Math.PI / 3)
                                End If
                            End If
                            ' The lead-in point lies LeadInLen from the first path point along Ag.
                            ' It is mapped back with angle Y/OutRadius and Dis X, and the same
                            ' object is put in front of both lists.
                            P1 = P1.Polar(Ag, LeadInLen)
                            Dim Pt As New xPipePoint(P1.Y / OutRadius, P1.X)
                            Pt.Ang = Graphic.Set0toPi2(Pt.Ang + RotTemDis)
                            Ils2.Insert(0, Pt)
                            Ols2.Insert(0, Pt)
                        End If
                        If LeadOutLen > 0 Then
                            '方向为从第一个点和第二个点的方向，而第一个点与最后一个点构成的方向则为后续点到首点的方向
                            Dim P1, P2, P3 As xPoint
                            ' This mirrors the lead-in: P1 is the second-to-last point, P3 the
                            ' last and P2 the second. Ag is the final direction and Ag3 is the
                            ' turn from it to P3→P2. Offsets are 2π/5 (72°) for turns up to π, 90°
                            ' past about 297°, and 120° otherwise.
                            P2 = Ils(1)
                            P1 = Ils(Ils.Count - 2)
                            P3 = Ils(Ils.Count - 1)

                            Dim Ag, Ag2, Ag3 As Double
                            Ag = P1.GetAngle(P3)
                            Ag2 = P3.GetAngle(P2)
                            Ag3 = Graphic.Set0toPi2(Ag2 - Ag)
                            If IsAntiClock Then
                                If Ag3 <= 0.0175 Or Math.Abs(Ag3 - 2 * Math.PI) <= 0.0175 Then
                                    Ag = Graphic.Set0toPi2(Ag + 2 * Math.PI / 5)
                                ElseIf Ag3 <= Math.PI Then
                                    Ag = Graphic.Set0toPi2(Ag + 2 * Math.PI / 5)
                                ElseIf Ag3 > Math.PI * 0.825 * 2 Then
                                    Ag = Graphic.Set0toPi2(Ag + Math.PI / 2)
                                Else
                                    Ag = Graphic.Set0toPi2(Ag + 2 * Math.PI / 3)
                                End If

                            Else
                                If Ag3 <= 0.0175 Or Math.Abs(Ag3 - 2 * Math.PI) <= 0.0175 Then
                                    Ag = Graphic.Set0toPi2(Ag - 2 * Math.PI / 5)
                                ElseIf Ag3 <= Math.PI Then
                                    Ag = Graphic.Set0toPi2(Ag - 2 * Math.PI / 5)
                                ElseIf Ag3 > Math.PI * 0.825 * 2 Then
                                    Ag = Graphic.Set0toPi2(Ag - Math.PI / 2)
                                Else
                                    Ag = Graphic.Set0toPi2(Ag - 2 * Math.PI / 3)
                                End If
                            End If
                            P3 = P3.Polar(Ag, LeadOutLen)
                            Dim Pt As New xPipePoint(P3.Y / OutRadius, P3.X)
                            Pt.Ang = Graphic.Set0toPi2(Pt.Ang + RotTemDis)
                            ' The lead-out point is appended to both lists as the same object.
                            Ils2.Add(Pt)
                            Ols2.Add(Pt)
                        End If
                        For Each pt As xPipePoint In Ils2
                            ' Each angle is normalized first and the RotTemDis shift is removed
                            ' afterwards, so the result is not normalized again.
                            pt.Ang = Graphic.Set0toPi2(pt.Ang) - RotTemDis
                        Next
                        For Each pt As xPipePoint In Ols2
                            pt.Ang = Graphic.Set0toPi2(pt.Ang) - RotTemDis
                        Next
                    End If
                    Lss.Add(Ils2)
                    Lss.Add(Ols2)
                    '计算切割长度
                    If Ils2.Count > 0 Then
                        ' The length is reset for each outline and measured in the unrolled plane,
                        ' with x = Dis and y = Ang·OutRadius. Example: with OutRadius 57.15,
                        ' points (Dis 0, Ang 0) and (Dis 3, Ang 4/57.15) are 5 apart.
                        _CuttingLength = 0
                        For y As Long = 1 To Ils2.Count - 1
                            Dim Pz1 As xPipePoint = Ils2(y - 1)
                            Dim p11 As New xPoint(Pz1.Dis, Pz1.Ang * OutRadius, 0)
                            Pz1 = Ils2(y)
                            Dim p12 As New xPoint(Pz1.Dis, Pz1.Ang * OutRadius, 0)
                            _CuttingLength += p11.Distance(p12)
                        Next y
                        '计算空走长度
                        _SpaceLength = 0
                        Dim p13 As New xPoint(NowP.Dis, NowP.Ang * OutRadius, 0)
                        Dim pz2 As xPipePoint = Ils2(0)
                        Dim p14 As New xPoint(pz2.Dis, pz2.Ang * OutRadius, 0)
                        ' The idle length runs straight from NowP to this outline's first point in
                        ' the same unrolled plane.
                        _SpaceLength = p13.Distance(p14)
                        '设置当前加工点
                        NowP = Ils2(Ils2.Count - 1)
                    End If
                Next x
            End If
        Catch ex As Exception
            Lss.Clear()
        End Try
        Return Lss
    End Function

    ''' <summary>
    ''' Turns the cutting paths into G-code lines using the settings in Gt. Each outline gets a
    ''' rapid move to its first point when the machine is not already there, then Gt.CuttingToolsON,
    ''' one feed move per further point, and Gt.CuttingToolsOFF. NowP carries the machine position
    ''' across outlines. _CuttingNums receives Dis, angle and the clamped tool angles in radians for
    ''' every move written.
    ''' </summary>
    Function GetGcodes(ByRef NowP As xPipePoint, ByRef Gt As xGcodeType, Optional ByVal LeadInLen As Double = 8, Optional ByVal LeadOutLen As Double = 8, Optional ByVal Spd As Double = 1000) As ArrayList
        Dim AngIn, AngOut, SpdTem As Double
        Dim Gcs As New ArrayList
        Dim Nums As New ArrayList
        Dim Pz1 As New xPipePoint(0, 0)
        Dim SpaceSpl As String = ""
        Dim GS As String
        Dim GcsX, GcsY As Double
        Try '设置切割参数
            _CuttingNums = New ArrayList
            '计算切割坐标点
            If Gt.HaveSpace = True Then SpaceSpl = " "
            ' A fresh zero point is passed instead of NowP, so the lengths stored by
            ' GetCuttingLines are measured from Dis 0 and angle 0, while the caller's NowP goes to
            ' SetLinesAng.
            Dim Cts As ArrayList = GetCuttingLines(Pz1, Gt.LenStp, LeadInLen, LeadOutLen)
            SetLinesAng(Cts, NowP)
            If Cts.Count >= 2 Then
                '需要删除重复的点
                For B As Long = 0 To Cts.Count - 1 Step 2
                    Dim y1 As ArrayList = Cts(B)
                    Dim y2 As ArrayList = Cts(B + 1)
                    DeleteFutilityPoint(y1, y2)
                    If y1.Count > 0 Then
                        Dim P1 As xPipePoint = y1(0)
                        ' The rapid move is skipped only when the first point matches NowP exactly
                        ' in both angle and Dis.
                        If NowP.Ang <> P1.Ang Or NowP.Dis <> P1.Dis Then
                            ' X is Dis times X_Scale. Y is either the angle passed through
                            ' General.Rtoa or the arc length Ang·OutRadius. All are rounded to
                            ' XsWs decimals.
                            GcsX = Math.Round(P1.Dis * Gt.X_Scale, Gt.XsWs)
                            If Gt.YisAng = True Then
                                GcsY = Math.Round(General.Rtoa(P1.Ang), Gt.XsWs)
                            Else
                                GcsY = Math.Round(P1.Ang * OutRadius, Gt.XsWs)
                            End If
                            AngIn = 0
                            AngOut = 0
                            If Gt.IsLToR = False Then
                                GcsX = -GcsX
                                AngIn = -AngIn
                            End If
                            If Gt.IsCCW = False Then
                                GcsY = -GcsY
                                AngOut = -AngOut
                            End If
                            ' B and C words are written when both rotary axes exist, B alone when
                            ' only B exists, and otherwise X and Y only, so a C axis without B is
                            ' never written.
                            If Gt.HaveBRot = True And Gt.HaveCRot = True Then
                                GS = Gt.G00str & SpaceSpl & Gt.X_str & GcsX.ToString & SpaceSpl & Gt.Y_str & GcsY.ToString & SpaceSpl & Gt.B_str & AngIn.ToString & SpaceSpl & Gt.C_str & AngOut.ToString
                            ElseIf Gt.HaveBRot = True Then
                                GS = Gt.G00str & SpaceSpl & Gt.X_str & GcsX.ToString & SpaceSpl & Gt.Y_str & GcsY.ToString & SpaceSpl & Gt.B_str & AngIn.ToString
                            Else
                                GS = Gt.G00str & SpaceSpl & Gt.X_str & GcsX.ToString & SpaceSpl & Gt.Y_str & GcsY.ToString
                            End If
                            Gcs.Add(GS)
                            '继续加入一个点
                            Dim NewNums As New ArrayList
                            ' The rapid target is recorded with zero tool angles.
                            NewNums.Add(P1.Dis)
                            NewNums.Add(P1.Ang)
                            NewNums.Add(0.0)
                            NewNums.Add(0.0)
                            _CuttingNums.Add(NewNums)
                        End If
                        Gcs.AddRange(Gt.CuttingToolsON)
                        For A As Long = 1 To y1.Count - 1
                            '从左到右的话进入后，顺时针旋转，B轴为向左。
                            P1 = y1(A)
                            Dim p2 As xPipePoint = y2(A)
                            Dim Nums2 As New ArrayList
                            Nums2.Add(P1.Dis)
                            Nums2.Add(P1.Ang)
                            ' The tilt comes from the Dis offset between matching points of the
                            ' two lists over the wall thickness. Example: an offset of 2 with
                            ' Thickness 5 gives atan(0.4) ≈ 0.381 rad.
                            AngIn = Math.Atan((P1.Dis - p2.Dis) / Thickness)
                            AngOut = OutAngAndInAngToCang(P1.Ang, p2.Ang)
                            ' Stored values are clamped to the B and C limits in radians before
                            ' any direction flips; the values written to the G-code are flipped,
                            ' converted and clamped separately below.
                            Nums2.Add(Math.Max(Math.Min(AngIn, Gt.BRotMaxAng), Gt.BRotMinAng))
                            Nums2.Add(Math.Max(Math.Min(AngOut, Gt.CRotMaxAng), Gt.CRotMinAng))
                            _CuttingNums.Add(Nums2)
                            If Gt.BRotFXIsLToR = False Then
                                AngIn = -AngIn
                            End If
                            ' Only the limit on the value's own side applies: positive values are
                            ' checked against the maximum and the rest against the minimum, both
                            ' after General.Rtoa.
                            If AngIn > 0 Then
                                AngIn = Math.Min(Math.Round(General.Rtoa(AngIn), Gt.XsWs), General.Rtoa(Gt.BRotMaxAng))
                            Else
                                AngIn = Math.Max(Math.Round(General.Rtoa(AngIn), Gt.XsWs), General.Rtoa(Gt.BRotMinAng))
                            End If
                            If Gt.CRotFXIsCCW = False Then
                                AngOut = -AngOut
                            End If
                            If AngOut > 0 Then
                                AngOut = Math.Min(Math.Round(General.Rtoa(AngOut), Gt.XsWs), General.Rtoa(Gt.CRotMaxAng))
                            Else
                                AngOut = Math.Max(Math.Round(General.Rtoa(AngOut), Gt.XsWs), General.Rtoa(Gt.CRotMinAng))
                            End If
                            '*********CNC(0)仿形机(1)五轴机(2)
                            GcsX = Math.Round(P1.Dis * Gt.X_Scale, Gt.XsWs)
                            ' A right-to-left machine negates X and B here, after B may already
                            ' have been negated for BRotFXIsLToR, so the two flips cancel.
                            If Gt.IsLToR = False Then
                                GcsX = -GcsX
                                AngIn = -AngIn
                            End If
                            If Gt.YisAng = True Then
                                GcsY = Math.Round(General.Rtoa(P1.Ang), Gt.XsWs)
                            Else
                                GcsY = Math.Round(P1.Ang * OutRadius, Gt.XsWs)
                            End If
                            If Gt.IsCCW = False Then
                                GcsY = -GcsY
                                AngOut = -AngOut
                            End If
                            SpdTem = Spd
                            ' The last point uses Spd as it is; every other point scales Spd by
                            ' GetAngleDifferenceNum of the previous, current and next points.
                            If A < y1.Count - 1 Then
                                SpdTem = Me.GetAngleDifferenceNum(y1(A - 1), y1(A), y1(A + 1)) * Spd
                            End If
                            SpdTem = Math.Round(SpdTem, Gt.XsWs)
                            If Gt.HaveBRot = True And Gt.HaveCRot = True Then
                                GS = Gt.G01str & SpaceSpl & Gt.X_str & GcsX.ToString & SpaceSpl & Gt.Y_str & GcsY.ToString & SpaceSpl & Gt.B_str & AngIn.ToString & SpaceSpl & Gt.C_str & AngOut.ToString & SpaceSpl & Gt.F_Str & SpdTem.ToString
                            ElseIf Gt.HaveBRot = True Then
                                GS = Gt.G01str & SpaceSpl & Gt.X_str & GcsX.ToString & SpaceSpl & Gt.Y_str & GcsY.ToString & SpaceSpl & Gt.B_str & AngIn.ToString & SpaceSpl & Gt.F_Str & SpdTem.ToString
                            Else
                                GS = Gt.G01str & SpaceSpl & Gt.X_str & GcsX.ToString & SpaceSpl & Gt.Y_str & GcsY.ToString & SpaceSpl & Gt.F_Str & SpdTem.ToString
                            End If
                            Gcs.Add(GS)
                        Next A
                        Gcs.AddRange(Gt.CuttingToolsOFF)
                        ' The next outline's rapid move is judged from this outline's last point;
                        ' for a one-point path that is its first point.
                        NowP = P1
                    End If
                Next B
            End If
        Catch ex As Exception
            ' On any error no G-code is returned, though _CuttingNums keeps the entries added
            ' before the error.
            Gcs.Clear()
        End Try
        Return Gcs
    End Function
End Class
