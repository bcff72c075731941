''' <summary>
''' Models a pipe end cut built from two ordinary end cuts on opposite sides of the pipe, one at
''' Rotation with angle Ang and one at Rotation plus π with angle Ang1. CreateOutPutLines merges
''' their two point curves pointwise, and OutPutLinesWithBevel shifts the merged curves by the
''' bevel, applies Offset and inserts the notch. GetCuttingLines turns that result into an ordered
''' cutting path with lead-in and lead-out points and records the path lengths, and GetGcodes
''' formats the path as G00/G01 lines while filling _CuttingNums. ToStrings and FromStrings write
''' and read a START_THREEPLY block with a nested bevel block. CreateBasePoints must run before
''' CreateBasePointsWithBevel, because the latter reads BasePoints instead of rebuilding the
''' outline.
''' </summary>
Public Class xThreeply
    Inherits xEndcut

    ''' <summary>
    ''' Angle in radians for the half of the outline placed at Rotation plus π, the counterpart of
    ''' the inherited _Ang; CreateOutPutLines turns it into π/2 − Ang1/2.
    ''' </summary>
    Private _Ang1 As Double '角度1


    ''' <summary>
    ''' Defaults are OD 114.3, thickness 5, rotation π/2, distance 0 and both angles 2π/3. Only the
    ''' first angle goes to the base constructor as Ang.
    ''' </summary>
    Public Sub New(Optional ByVal OD_ As Double = 114.3, Optional ByVal T_ As Double = 5,
                   Optional ByVal Ro_ As Double = Math.PI / 2, Optional Ds_ As Double = 0,
                   Optional ByVal Ang_ As Double = Math.PI * 2 / 3,
                   Optional ByVal Ang1_ As Double = Math.PI * 2 / 3)
        MyBase.New(OD_, T_, Ro_, Ds_, Ang_)
        Me._Type = ShapeType.Threeply
        ' This assignment bypasses the Ang1 setter, so the π cap is not applied to a value given
        ' here.
        Me._Ang1 = Ang1_
        ' Director decides, throughout this class, whether Max or Min is taken when curves are
        ' merged, and the sign of each bevel, offset and lead shift.
        Me._Director = DirectorType.ToStart
    End Sub

    ''' <summary>
    ''' The base constructor copies the inherited fields. Ang1 and Director are then taken from the
    ''' source, and the type is forced back to Threeply.
    ''' </summary>
    Public Sub New(ByVal Nshape As xThreeply)
        MyBase.New(Nshape)
        Me._Type = ShapeType.Threeply
        Me._Ang1 = Nshape.Ang1
        Me._Director = Nshape.Director
    End Sub

    ''' <summary>
    ''' Shadows the base Ang. The setter caps values at π, so 4.0 is stored as π, and it sets no
    ''' lower bound.
    ''' </summary>
    Public Overloads Property Ang() As Double
        Get
            Return Me._Ang
        End Get
        Set(ByVal value As Double)
            If value >= Math.PI Then value = Math.PI
            Me._Ang = value
        End Set
    End Property

    Public Property Ang1() As Double
        Get
            Return Me._Ang1
        End Get
        Set(ByVal value As Double)
            ' Same cap as Ang. FromStrings goes through this setter, so a loaded ANGLE1 above π is
            ' also clipped.
            If value >= Math.PI Then value = Math.PI
            Me._Ang1 = value
        End Set
    End Property

    ''' <summary>
    ''' Delegates to the base Reverse only; Ang1 is not touched by this override.
    ''' </summary>
    Public Overloads Sub Reverse()
        MyBase.Reverse()
    End Sub

    Public Overloads Function ToString() As String
        ' Produces "type,rotation,distance,ang,ang1". Rotation and both angles pass through
        ' General.Rtoa first, and the angles are rounded to 5 places, the others to 3.
        ToString = CType(Me._Type, ShapeType).ToString & "," & Math.Round(General.Rtoa(Me.Rotation), 3).ToString &
                   "," & Math.Round(Me.DisWithStart, 3).ToString & "," & Math.Round(General.Rtoa(_Ang), 5).ToString &
                   "," & Math.Round(General.Rtoa(_Ang1), 5).ToString
    End Function

    ''' <summary>
    ''' Unlike ToString, this writes the angles as raw stored values with no Rtoa and no rounding.
    ''' The bevel's own lines sit between NOTE and END_THREEPLY, which is the layout FromStrings
    ''' expects.
    ''' </summary>
    Public Overloads Function ToStrings() As ArrayList
        Dim Strs As New ArrayList
        Strs.Add("START_THREEPLY")
        Strs.Add("SHAPE_TYPE:" & CType(Me._Type, ShapeType).ToString)
        Strs.Add("OUTDIAMETER:" & Me.OutDiameter.ToString)
        Strs.Add("THICKNESS:" & Me.Thickness.ToString)
        Strs.Add("ROTATION:" & Me.Rotation.ToString)
        Strs.Add("DISTANCE_FROM_SP:" & Me.DisWithStart.ToString)
        Strs.Add("ANGLE:" & Me._Ang)
        Strs.Add("ANGLE1:" & Me._Ang1)
        Strs.Add("NOTE:" & Me.Note)
        Strs.AddRange(Me.Bevel.ToStrings)
        Strs.Add("END_THREEPLY")
        Return Strs
    End Function

    ''' <summary>
    ''' Lines between START_BEVEL and END_BEVEL are gathered into TmpStrs and handed whole to
    ''' _Bevel.FromStrings. Every other line is read as KEY:value. Unknown keys, including the
    ''' START_THREEPLY and END_THREEPLY markers, match no case and are ignored, and a key with no
    ''' value leaves the property unchanged.
    ''' </summary>
    Public Overloads Sub FromStrings(ByVal Strs As ArrayList)
        Dim KeyString As String = ""
        Dim TmpStrs As New ArrayList
        For Each Str As String In Strs
            Select Case Str
                Case "START_BEVEL"
                    ' A fresh list per bevel block ensures a second block does not carry lines
                    ' from the first.
                    TmpStrs = New ArrayList
                    TmpStrs.Add(Str)
                    KeyString = "BEVEL"
                Case "END_BEVEL"
                    TmpStrs.Add(Str)
                    KeyString = ""
                    Me._Bevel.FromStrings(TmpStrs)
                Case Else
                    If KeyString = "" Then
                        ' Splitting on ":" would cut a note at its first colon, which is why NOTE
                        ' is read with Mid instead of Parts(1).
                        Dim Parts() As String = Split(Str, ":")
                        Select Case Parts(0)
                            Case "SHAPE_TYPE" : Me._Type = ShapeType.Threeply
                            ' Val reads the leading number and yields 0 when the text does not
                            ' start with one, so a malformed value sets 0 rather than failing.
                            Case "OUTDIAMETER" : If Parts.Count > 1 Then Me.OutDiameter = Val(Parts(1))
                            Case "THICKNESS" : If Parts.Count > 1 Then Me.Thickness = Val(Parts(1))
                            Case "ROTATION" : If Parts.Count > 1 Then Me.Rotation = Val(Parts(1))
                            Case "DISTANCE_FROM_SP" : If Parts.Count > 1 Then Me.DisWithStart = Val(Parts(1))
                            Case "ANGLE" : If Parts.Count > 1 Then Me.Ang = Val(Parts(1))
                            Case "ANGLE1" : If Parts.Count > 1 Then Me.Ang1 = Val(Parts(1))
                            ' Keeps everything after the first "NOTE:", so "NOTE:a:b" stores
                            ' "a:b".
                            Case "NOTE" : If Parts.Count > 1 Then Me.Note = Mid(Str, Len("NOTE:") + 1)
                        End Select
                    Else
                        TmpStrs.Add(Str)
                    End If
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Samples the beveled outline at 2° with no notch and scans both curves for the largest and
    ''' smallest Dis. It returns [max point, min point], or an empty list when the outline does not
    ''' have two curves.
    ''' </summary>
    Public Overrides Function GetMaxpAndMinp() As ArrayList
        Dim Rs = New ArrayList
        ' The ±10^200 sentinels are replaced by the first real point, so any finite outline sets
        ' both results.
        Dim Maxp As New xPipePoint(0, -10 ^ 200)
        Dim minp As New xPipePoint(0, 10 ^ 200)
        Dim arrsin As ArrayList = Me.OutPutLinesWithBevel(Math.PI / 180 * 2, False)
        If arrsin.Count = 2 Then
            Dim arr0 As ArrayList = arrsin(0)
            Dim arr1 As ArrayList = arrsin(1)
            For Each p As xPipePoint In arr0
                If p.Dis > Maxp.Dis Then
                    Maxp = p
                End If
                If p.Dis < minp.Dis Then
                    minp = p
                End If
            Next
            For Each p As xPipePoint In arr1
                If p.Dis > Maxp.Dis Then
                    Maxp = p
                End If
                If p.Dis < minp.Dis Then
                    minp = p
                End If
            Next
            Rs.Add(Maxp)
            Rs.Add(minp)
        End If
        Return Rs
    End Function

    ''' <summary>
    ''' Tries rotating the other end cut's beveled outline around the pipe in 2° steps. For each
    ''' rotation it finds the smallest gap between the other outline and this one at matching
    ''' angles, and returns a point whose Ang is the rotation with the largest such gap and whose
    ''' Dis is that gap. If either outline lacks two curves, the sentinel (0, −10^200) is returned.
    ''' </summary>
    Public Function AutoPushWithAnotherEndCut(ByRef A_Ec As xEndcut) As xPipePoint
        Dim BestP As New xPipePoint(0, -10 ^ 200)
        Dim arr As ArrayList = Me.OutPutLinesWithBevel(Math.PI / 180 * 2, False)
        Dim Ec1Arr As ArrayList
        Dim Ec1 As xSit
        Dim Ec2 As xThreeply
        Dim Ec3 As xTrevet
        ' The cast selects the concrete OutPutLinesWithBevel. Sit, Threeply and Trevet partners
        ' are sampled coarsely at 20°, while any other type uses 2°.
        Select Case A_Ec.Type
            Case ShapeType.Sit
                Ec1 = CType(A_Ec, xSit)
                Ec1Arr = Ec1.OutPutLinesWithBevel(Math.PI / 180 * 20, False)
            Case ShapeType.Threeply
                Ec2 = CType(A_Ec, xThreeply)
                Ec1Arr = Ec2.OutPutLinesWithBevel(Math.PI / 180 * 20, False)
            Case ShapeType.Trevet
                Ec3 = CType(A_Ec, xTrevet)
                Ec1Arr = Ec3.OutPutLinesWithBevel(Math.PI / 180 * 20, False)
            Case Else
                Ec1Arr = A_Ec.OutPutLinesWithBevel(Math.PI / 180 * 2, False)
        End Select
        If arr.Count = 2 And Ec1Arr.Count = 2 Then
            Dim InArr0 As ArrayList = arr(0)
            Dim InArr1 As ArrayList = arr(1)
            Dim MaxOneDis As Long = InArr0.Count
            Dim OutArr0 As ArrayList = Ec1Arr(0)
            Dim OutArr1 As ArrayList = Ec1Arr(1)
            Dim Step1 As Double = Math.PI / 180 * 2
            ' The loop runs from 0 up to 2π − 2°, so roughly 180 trial rotations are tested.
            For Iang As Double = 0 To 2 * Math.PI - Step1 Step Step1
                Dim BestthisAng As New xPipePoint(Iang, 10 ^ 200)
                ' Indexes curve 1 by the count of curve 0, so both curves of the other cut must be
                ' at least that long.
                For i As Long = 0 To OutArr0.Count - 1
                    Dim InOp As xPipePoint = OutArr0(i)
                    Dim InOneP As xPipePoint = OutArr1(i)
                    ' Rotates each sampled point by the trial angle and wraps it through
                    ' Graphic.Set0toPi2 before looking up this outline's Dis at the same angle.
                    InOp = New xPipePoint(Graphic.Set0toPi2(InOp.Ang + Iang), InOp.Dis)
                    InOneP = New xPipePoint(Graphic.Set0toPi2(InOneP.Ang + Iang), InOneP.Dis)
                    Dim OutP As New xPipePoint(InOp.Ang, GetDisInArrayByAng(InArr0, InOp.Ang))
                    Dim OutOneP As New xPipePoint(InOneP.Ang, GetDisInArrayByAng(InArr1, InOneP.Ang))
                    ' The gap is the other cut's Dis minus this cut's Dis, with curve 0 compared
                    ' against curve 0 and curve 1 against curve 1. The smallest of all gaps is
                    ' kept for this rotation.
                    Dim thisdis As Double = InOp.Dis - OutP.Dis
                    If BestthisAng.Dis > thisdis Then BestthisAng.Dis = thisdis
                    thisdis = InOneP.Dis - OutOneP.Dis
                    If BestthisAng.Dis > thisdis Then BestthisAng.Dis = thisdis
                Next
                ' The strict comparison keeps the earliest rotation when two rotations give the
                ' same gap.
                If BestthisAng.Dis > BestP.Dis Then
                    BestP = New xPipePoint(BestthisAng)
                End If
            Next
        End If
        Return BestP
    End Function

    '获取绘制坡口3维顶点的外轮廓线路径
    Public Overrides Function OutPutLinesWithBevel(Optional ByVal Stp As Double = Math.PI / 180 * 2,
                                                   Optional ByVal WithNotch As Boolean = True,
                                                   Optional ByVal Offset As Double = 0) As ArrayList
        ' Starts from the unbeveled merged outline and builds a shifted curve for the bevel type.
        ' The result is [bevel curve, second curve], with Offset applied to both and a notch
        ' optionally inserted.
        Dim MaxThicke As Double '最大偏移厚度
        Dim OutRadius As Double '半径
        '最终要返回的结果
        Dim rArr As New ArrayList
        Dim MinpArr As New ArrayList
        '中间状态用集合
        Dim Arr1 As New ArrayList
        Dim ArrOut As New ArrayList
        Dim ArrIn As New ArrayList
        Dim P1 As New xPipePoint(0, 0)
        Dim InP As New xPipePoint(0, 0)
        Dim OutP As New xPipePoint(0, 0)
        Dim thisDis As Double = 0
        ' Element 0 is treated as the outer curve and element 1 as the inner one, in the order
        ' CreateOutPutLines returns them.
        Arr1 = Me.CreateOutPutLines(Stp)
        OutRadius = Me.OutDiameter / 2
        MaxThicke = OutRadius - Me.Thickness
        '生成坡口内必要辅助点
        If Arr1.Count = 2 Then
            ArrOut = Arr1(0)
            ArrIn = Arr1(1)

            ' DynamicBevel and FixationBevel use one shift for all points, Thickness × tan(bevel
            ' angle); for example, 5 × tan 30° ≈ 2.89. Any other bevel type fills neither list, so
            ' the unbeveled outline is returned without Offset.
            Select Case Me.Bevel.Type
                Case BevelType.DynamicBevel '坡口面为斜面
                    Dim bevelang As Double
                    bevelang = Bevel.GetBevelByAng()
                    thisDis = Me.Thickness * Math.Tan(bevelang)
                    For i As Long = 0 To ArrOut.Count - 1
                        InP = ArrIn(i)
                        OutP = ArrOut(i)
                        If Me._Director = DirectorType.ToStart Then
                            ' Moves past whichever of the two curves lies farther in the
                            ' Director's sense, so the bevel curve clears both. ToStart takes Max
                            ' plus the shift, and the other direction takes Min minus it.
                            P1 = New xPipePoint(InP.Ang, Math.Max(InP.Dis + thisDis, OutP.Dis + thisDis))
                        Else
                            P1 = New xPipePoint(InP.Ang, Math.Min(InP.Dis - thisDis, OutP.Dis - thisDis))
                        End If
                        MinpArr.Add(P1)
                        rArr.Add(InP)
                    Next
                Case BevelType.FixationBevel '坡口面为圆柱面
                    Dim bevelang As Double
                    bevelang = Bevel.GetBevelByAng()
                    thisDis = Me.Thickness * Math.Tan(bevelang)
                    For i As Long = 0 To ArrOut.Count - 1
                        P1 = ArrOut(i)
                        InP = ArrIn(i)
                        If Me._Director = DirectorType.ToStart Then
                            ' A cylindrical face shifts only the outer curve by the constant
                            ' amount, and the inner curve is returned as is.
                            P1 = New xPipePoint(P1.Ang, P1.Dis + thisDis)
                        Else
                            P1 = New xPipePoint(P1.Ang, P1.Dis - thisDis)
                        End If
                        MinpArr.Add(P1)
                        rArr.Add(InP)
                    Next
                Case BevelType.DynamicBevel_8Point '坡口面内圆柱面,外表面为斜面
                    For i As Long = 0 To ArrOut.Count - 1
                        P1 = ArrOut(i)
                        InP = ArrIn(i)
                        OutP = ArrOut(i)
                        Dim bevelang As Double
                        ' This type asks the bevel for an angle at each point's own Ang, so the
                        ' shift can vary around the pipe.
                        bevelang = Bevel.GetBevelByAng(P1.Ang)
                        thisDis = Me.Thickness * Math.Tan(bevelang)
                        If Me._Director = DirectorType.ToStart Then
                            P1 = New xPipePoint(InP.Ang, Math.Max(InP.Dis + thisDis, OutP.Dis + thisDis))
                        Else
                            P1 = New xPipePoint(InP.Ang, Math.Min(InP.Dis - thisDis, OutP.Dis - thisDis))
                        End If
                        MinpArr.Add(P1)
                        rArr.Add(InP)
                    Next
            End Select
        End If
        '处理最小高度，过小的点从关系计算中排除
        If MinpArr.Count > 0 And rArr.Count > 0 Then
            ' Reuses the freshly built outer list, which now becomes [MinpArr, rArr].
            Arr1.Clear()
            P1 = New xPipePoint(0, 0)
            InP = New xPipePoint(0, 0)
            ' Offset moves points against the Director. For example, ToStart with Offset 1.5 turns
            ' Dis 40 into 38.5.
            If Me._Director = DirectorType.ToStart Then
                For Each P1 In MinpArr
                    P1.Dis -= Offset
                Next
                For Each InP In rArr
                    InP.Dis -= Offset
                Next
            Else
                For Each P1 In MinpArr
                    P1.Dis += Offset
                Next
                For Each InP In rArr
                    InP.Dis += Offset
                Next
            End If
            Arr1.Add(MinpArr)
            Arr1.Add(rArr)
        End If
        '最后处理切割口
        If WithNotch Then InsertNotch(Arr1, Stp)
        Return Arr1
    End Function

    Public Overrides Function OutPutLines(Optional ByVal Stp As Double = Math.PI / 180 * 2) As System.Collections.ArrayList
        '生成三通不带切割孔线的外轮廓线路径
        OutPutLines = Me.CreateOutPutLines(Stp)
        Me.InsertNotch(OutPutLines, Stp)
    End Function

    ''' <summary>
    ''' Builds two plain xEndcut shapes, one at Rotation with angle π/2 − Ang/2 and one at Rotation
    ''' + π with π/2 − Ang1/2. With Ang = 2π/3 the first gets π/2 − π/3 = π/6, and with Ang = π it
    ''' gets 0. The two point lists are then merged pointwise.
    ''' </summary>
    Overrides Function CreateOutPutLines(Optional ByVal Stp As Double = Math.PI / 180) As ArrayList
        '生成不离散三通不带坡口的外轮廓线路径
        Dim rArr As New ArrayList
        Dim ArrOut As New ArrayList
        Dim ArrIn As New ArrayList
        Dim shape1 As New xEndcut(Me.OutDiameter, Me.Thickness, Me.Rotation, Me.DisWithStart,
                                  Math.PI / 2 - Me.Ang / 2)
        shape1.Director = Me.Director
        Dim shape2 As New xEndcut(Me.OutDiameter, Me.Thickness, Me.Rotation + Math.PI, Me.DisWithStart,
                                  Math.PI / 2 - Me.Ang1 / 2)
        shape2.Director = Me.Director
        Dim rArr1 As ArrayList
        Dim rArr2 As ArrayList
        Dim P1 As xPipePoint
        Dim inP As xPipePoint
        Dim outP As xPipePoint
        rArr1 = shape1.CreateOutPutLines(Stp)
        rArr2 = shape2.CreateOutPutLines(Stp)
        ' If either shape does not yield two curves, or their first curves differ in length, the
        ' result is an empty list that callers test with Count = 2.
        If rArr1.Count = 2 And rArr2.Count = 2 Then
            Dim Arr1 As ArrayList = rArr1(0)
            Dim Arr2 As ArrayList = rArr1(1)
            Dim Arr3 As ArrayList = rArr2(0)
            Dim Arr4 As ArrayList = rArr2(1)
            If Arr1.Count = Arr3.Count Then
                For i As Long = 0 To Arr1.Count - 1
                    inP = Arr1(i)
                    outP = Arr3(i)
                    ' ToStart keeps the larger Dis at each angle, and the other direction keeps
                    ' the smaller. The angle comes from the first shape's point, so both shapes
                    ' must be sampled at the same angles.
                    If Me.Director = DirectorType.ToStart Then
                        P1 = New xPipePoint(inP.Ang, Math.Max(inP.Dis, outP.Dis))
                    Else
                        P1 = New xPipePoint(inP.Ang, Math.Min(inP.Dis, outP.Dis))
                    End If
                    ArrIn.Add(P1)
                    inP = Arr2(i)
                    outP = Arr4(i)
                    If Me.Director = DirectorType.ToStart Then
                        P1 = New xPipePoint(inP.Ang, Math.Max(inP.Dis, outP.Dis))
                    Else
                        P1 = New xPipePoint(inP.Ang, Math.Min(inP.Dis, outP.Dis))
                    End If
                    ArrOut.Add(P1)
                Next
                ' The merge of both shapes' element 0 goes first and the merge of their element 1
                ' second. OutPutLinesWithBevel relies on this order.
                rArr.Add(ArrIn)
                rArr.Add(ArrOut)
            End If
        End If
        Return rArr
    End Function

    '创建带坡口的基面点,用于坡口计算加速
    Overrides Sub CreateBasePoints(Optional ByVal Stp As Double = Math.PI / 180)
        '坡口计算修改，仅在线路发生改变时改变线路，其余情况下仅用坡口计算修改坡口，优化速度q_q
        Me.BasePoints = Me.CreateOutPutLines(Stp)
        ' Clears the flag once BasePoints is rebuilt. CreateBasePointsWithBevel can then reuse
        ' these points and recompute only the bevel.
        _BaseDataChanged = False
    End Sub

    ''' <summary>
    ''' Applies the same three bevel rules as OutPutLinesWithBevel to the cached BasePoints, without
    ''' Offset or notch, and stores the result in BevelPoints. When BasePoints lacks two curves or
    ''' the bevel type matches none, BevelPoints ends up as the very same list object as BasePoints.
    ''' </summary>
    Overrides Sub CreateBasePointsWithBevel(Optional ByVal Stp As Double = Math.PI / 180) '此函数专门用于计算坡口加速用，其它情况请使用OutPutLineWithBevely因为这个还要做其它变量连接
        '创建带坡口的基面点,用于坡口计算加速
        Dim MaxThicke As Double '最大偏移厚度
        Dim OutRadius As Double '半径
        '最终要返回的结果
        Dim rArr As New ArrayList
        Dim MinpArr As New ArrayList
        '中间状态用集合
        Dim Arr1 As New ArrayList
        Dim ArrOut As New ArrayList
        Dim ArrIn As New ArrayList
        Dim P1 As New xPipePoint(0, 0)
        Dim InP As New xPipePoint(0, 0)
        Dim OutP As New xPipePoint(0, 0)
        Dim thisDis As Double = 0
        Arr1 = Me.BasePoints
        OutRadius = Me.OutDiameter / 2
        MaxThicke = OutRadius - Me.Thickness
        '生成坡口内必要辅助点
        If Arr1.Count = 2 Then
            ArrOut = Arr1(0)
            ArrIn = Arr1(1)

            Select Case Me.Bevel.Type
                Case BevelType.DynamicBevel '坡口面为斜面
                    Dim bevelang As Double
                    bevelang = Bevel.GetBevelByAng()
                    thisDis = Me.Thickness * Math.Tan(bevelang)
                    For i As Long = 0 To ArrOut.Count - 1
                        InP = ArrIn(i)
                        OutP = ArrOut(i)
                        If Me._Director = DirectorType.ToStart Then
                            P1 = New xPipePoint(InP.Ang, Math.Max(InP.Dis + thisDis, OutP.Dis + thisDis))
                        Else
                            P1 = New xPipePoint(InP.Ang, Math.Min(InP.Dis - thisDis, OutP.Dis - thisDis))
                        End If
                        MinpArr.Add(P1)
                        rArr.Add(InP)
                    Next
                Case BevelType.FixationBevel '坡口面为圆柱面
                    Dim bevelang As Double
                    bevelang = Bevel.GetBevelByAng()
                    thisDis = Me.Thickness * Math.Tan(bevelang)
                    For i As Long = 0 To ArrOut.Count - 1
                        P1 = ArrOut(i)
                        InP = ArrIn(i)
                        If Me._Director = DirectorType.ToStart Then
                            P1 = New xPipePoint(P1.Ang, P1.Dis + thisDis)
                        Else
                            P1 = New xPipePoint(P1.Ang, P1.Dis - thisDis)
                        End If
                        MinpArr.Add(P1)
                        rArr.Add(InP)
                    Next
                Case BevelType.DynamicBevel_8Point '坡口面内圆柱面,外表面为斜面
                    For i As Long = 0 To ArrOut.Count - 1
                        P1 = ArrOut(i)
                        InP = ArrIn(i)
                        OutP = ArrOut(i)
                        Dim bevelang As Double
                        bevelang = Bevel.GetBevelByAng(P1.Ang)
                        thisDis = Me.Thickness * Math.Tan(bevelang)
                        If Me._Director = DirectorType.ToStart Then
                            P1 = New xPipePoint(InP.Ang, Math.Max(InP.Dis + thisDis, OutP.Dis + thisDis))
                        Else
                            P1 = New xPipePoint(InP.Ang, Math.Min(InP.Dis - thisDis, OutP.Dis - thisDis))
                        End If
                        MinpArr.Add(P1)
                        rArr.Add(InP)
                    Next
            End Select
        End If
        '处理最小高度，过小的点从关系计算中排除
        If MinpArr.Count > 0 And rArr.Count > 0 Then
            ' A new list is required here: Arr1 still refers to BasePoints, and clearing it would
            ' empty the cache.
            Arr1 = New ArrayList
            Arr1.Add(MinpArr)
            Arr1.Add(rArr)
        End If
        Me.BevelPoints = Arr1
        _BevelChanged = False
    End Sub

    ''' <summary>
    ''' Orders the beveled, notched and offset outline into one cutting pass. The pass starts at the
    ''' extreme point of curve 0, gains lead-in and lead-out points, and sets _CuttingLength,
    ''' _SpaceLength and NowP. Any exception returns the lists collected so far, which is empty if
    ''' the failure came before they were added.
    ''' </summary>
    Public Overloads Function GetCuttingLines(ByRef NowP As xPipePoint, Optional ByVal Stp As Double = Math.PI / 180,
                                              Optional ByVal LeadInLen As Double = 8, Optional ByVal LeadOutLen As Double = 8,
                                              Optional ByVal Offset As Double = 0) As ArrayList
        Dim MinIndex As Long
        Dim i As Long
        Dim MinP As xPipePoint
        Dim Lines As ArrayList
        Dim EndXp As xPoint
        Dim NewP As xPipePoint
        Dim ArrIn As ArrayList
        Dim ArrOut As ArrayList
        Dim P As xPipePoint
        Dim StartXp As xPoint
        Dim LastP As xPipePoint
        Dim rArr As New ArrayList
        Dim OutArr As New ArrayList
        Dim InArr As New ArrayList
        Try
            Lines = Me.OutPutLinesWithBevel(Stp, True, Offset)
            If Lines.Count = 2 Then
                ArrOut = Lines(0)
                ArrIn = Lines(1)
                ' ToStart starts at the smallest Dis and the other direction at the largest. The
                ' strict comparisons keep the first such index, and MinIndex stays 0 if index 0 is
                ' already extreme.
                MinP = ArrOut(0)
                i = 0
                For Each P In ArrOut
                    If Me._Director = DirectorType.ToStart Then
                        If MinP.Dis > P.Dis Then
                            MinP = P
                            MinIndex = i
                        End If
                    Else
                        If MinP.Dis < P.Dis Then
                            MinP = P
                            MinIndex = i
                        End If
                    End If
                    i += 1
                Next
                ' Rotates the sequence to begin at MinIndex and then appends indices 1 to MinIndex
                ' with 2π added, so the angle keeps increasing. For example, with 181 points and
                ' MinIndex 50, the result runs 50..180 and then 1..50, again 181 points, ending
                ' where it began one turn later.
                If MinIndex > 0 Then
                    For i = MinIndex To ArrOut.Count - 1
                        OutArr.Add(ArrOut(i))
                        InArr.Add(ArrIn(i))
                    Next
                    For i = 1 To MinIndex
                        P = ArrOut(i)
                        P = New xPipePoint(P.Ang + 2 * Math.PI, P.Dis)
                        OutArr.Add(P)
                        P = ArrIn(i)
                        P = New xPipePoint(P.Ang + 2 * Math.PI, P.Dis)
                        InArr.Add(P)
                    Next
                Else
                    OutArr = ArrOut
                    InArr = ArrIn
                End If
                ' Lead-in steps back LeadInLen along a line at 60° to the circumference. The arc
                ' part is LeadInLen·cos60°/OutRadius radians and the axial part LeadInLen·sin60°;
                ' for example, 8 at R 57.15 gives about −0.070 rad and 6.93 away from the cut. The
                ' same point goes into both lists, so the two curves coincide there.
                If LeadInLen > 0 Then
                    LastP = OutArr(0)
                    If Me._Director = DirectorType.ToStart Then
                        NewP = New xPipePoint(LastP.Ang - LeadInLen * Math.Cos(Math.PI / 3) / OutRadius, LastP.Dis - LeadInLen * Math.Sin(Math.PI / 3))
                    Else
                        NewP = New xPipePoint(LastP.Ang - LeadInLen * Math.Cos(Math.PI / 3) / OutRadius, LastP.Dis + LeadInLen * Math.Sin(Math.PI / 3))
                    End If
                    OutArr.Insert(0, NewP)
                    InArr.Insert(0, NewP)
                End If
                ' Lead-out mirrors the lead-in forward in angle from the last point.
                If LeadOutLen > 0 Then
                    LastP = OutArr(OutArr.Count - 1)
                    If Me._Director = DirectorType.ToStart Then
                        NewP = New xPipePoint(LastP.Ang + LeadOutLen * Math.Cos(Math.PI / 3) / OutRadius, LastP.Dis - LeadOutLen * Math.Sin(Math.PI / 3))
                    Else
                        NewP = New xPipePoint(LastP.Ang + LeadOutLen * Math.Cos(Math.PI / 3) / OutRadius, LastP.Dis + LeadOutLen * Math.Sin(Math.PI / 3))
                    End If
                    OutArr.Add(NewP)
                    InArr.Add(NewP)
                End If
            End If
            rArr.Add(OutArr)
            rArr.Add(InArr)
            If OutArr.Count > 0 Then
                ' Sums straight segments in the unrolled plane of (Dis, Ang × OutRadius). Two
                ' points 0.1 rad apart at equal Dis on R 57.15 add 5.715.
                _CuttingLength = 0
                For i = 1 To OutArr.Count - 1
                    LastP = OutArr(i - 1)
                    StartXp = New xPoint(LastP.Dis, LastP.Ang * OutRadius, 0)
                    NewP = OutArr(i)
                    EndXp = New xPoint(NewP.Dis, NewP.Ang * OutRadius, 0)
                    _CuttingLength += StartXp.Distance(EndXp)
                Next
                _SpaceLength = 0
                ' Distance from the incoming NowP to the first point of this pass, in the same
                ' unrolled plane. NowP is then moved to the pass's last point.
                StartXp = New xPoint(NowP.Dis, NowP.Ang * OutRadius, 0)
                NewP = OutArr(0)
                EndXp = New xPoint(NewP.Dis, NewP.Ang * OutRadius, 0)
                _SpaceLength = StartXp.Distance(EndXp)
                NowP = OutArr(OutArr.Count - 1)
            End If
        Catch ex As Exception
        End Try
        Return rArr
    End Function

    ''' <summary>
    ''' Gets the cutting pass and writes it as G-code lines. A rapid move to the start is emitted if
    ''' needed, then the tool-on lines, one feed move per following point with optional B and C tilt
    ''' words, and the tool-off lines. _CuttingNums gets [Dis, Ang, B, C] in radians for each
    ''' emitted point.
    ''' </summary>
    Public Overloads Function GetGcodes(ByRef NowP As xPipePoint, ByRef Gt As xGcodeType,
                                        Optional ByVal LeadInLen As Double = 8, Optional ByVal LeadOutLen As Double = 8,
                                        Optional ByVal Spd As Double = 1000, Optional ByVal Offset As Double = 0) As ArrayList
        Dim BRot As Double
        Dim CRot As Double
        Dim Speed As Double
        Dim i As Long
        Dim Lines As ArrayList
        Dim InP As xPipePoint
        Dim InArr As ArrayList
        Dim Nums As ArrayList
        Dim OutArr As ArrayList
        Dim OutP As xPipePoint
        Dim Rs As New ArrayList
        Dim TmpP As New xPipePoint(0, 0)
        Dim SpaceStr As String = ""
        Dim GStr As String
        Dim X As Double
        Dim Y As Double
        Try
            _CuttingNums = New ArrayList
            If Gt.HaveSpace Then SpaceStr = " "
            ' TmpP absorbs the end-point update made by GetCuttingLines, so the caller's NowP
            ' changes only at the end of this method. _SpaceLength is therefore measured from (0,
            ' 0).
            Lines = GetCuttingLines(TmpP, Gt.AngleStp, LeadInLen, LeadOutLen, Offset)
            SetLinesAng(Lines, NowP)
            If Lines.Count = 2 Then
                OutArr = Lines(0)
                InArr = Lines(1)
                DeleteFutilityPoint(OutArr, InArr)
                OutP = OutArr(0)
                ' The rapid move is skipped when the pass already starts exactly at NowP.
                If Not NowP.Ang = OutP.Ang Or Not NowP.Dis = OutP.Dis Then
                    ' X is Dis × X_Scale and Y is either the angle through General.Rtoa or the arc
                    ' length Ang × OutRadius. For example, 0.5 rad at R 57.15 gives 28.575. Both
                    ' are rounded to XsWs places.
                    X = Math.Round(OutP.Dis * Gt.X_Scale, Gt.XsWs)
                    If Gt.YisAng Then
                        Y = Math.Round(General.Rtoa(OutP.Ang), Gt.XsWs)
                    Else
                        Y = Math.Round(OutP.Ang * OutRadius, Gt.XsWs)
                    End If
                    BRot = 0
                    CRot = 0
                    If Not Gt.IsLToR Then
                        X *= -1
                        BRot *= -1
                    End If
                    If Not Gt.IsCCW Then
                        Y *= -1
                        CRot *= -1
                    End If
                    ' A C word is written only together with a B word. HaveCRot without HaveBRot
                    ' falls to the plain X/Y form.
                    If Gt.HaveBRot And Gt.HaveCRot Then
                        GStr = Gt.G00str & SpaceStr & Gt.X_str & X.ToString & SpaceStr & Gt.Y_str & Y.ToString &
                               SpaceStr & Gt.B_str & BRot.ToString & SpaceStr & Gt.C_str & CRot.ToString
                    ElseIf Gt.HaveBRot Then
                        GStr = Gt.G00str & SpaceStr & Gt.X_str & X.ToString & SpaceStr & Gt.Y_str & Y.ToString &
                               SpaceStr & Gt.B_str & BRot.ToString
                    Else
                        GStr = Gt.G00str & SpaceStr & Gt.X_str & X.ToString & SpaceStr & Gt.Y_str & Y.ToString
                    End If
                    Rs.Add(GStr)
                    Nums = New ArrayList
                    Nums.Add(OutP.Dis)
                    Nums.Add(OutP.Ang)
                    Nums.Add(0.0)
                    Nums.Add(0.0)
                    _CuttingNums.Add(Nums)
                End If
                Rs.AddRange(Gt.CuttingToolsON)
                ' Starts at 1 because point 0 is the rapid-move target.
                For i = 1 To OutArr.Count - 1
                    OutP = OutArr(i)
                    InP = InArr(i)
                    Nums = New ArrayList
                    Nums.Add(OutP.Dis)
                    Nums.Add(OutP.Ang)
                    ' B tilt comes from the axial offset between the two curves across the wall.
                    ' An offset of 2.89 on thickness 5 gives atan(0.578) ≈ 30°, matching the bevel
                    ' that produced it.
                    BRot = Math.Atan((OutP.Dis - InP.Dis) / Thickness)
                    CRot = OutAngAndInAngToCang(OutP.Ang, InP.Ang)
                    ' _CuttingNums stores the tilts clamped to the machine limits in radians,
                    ' before any sign flip or rounding.
                    Nums.Add(Math.Max(Math.Min(BRot, Gt.BRotMaxAng), Gt.BRotMinAng))
                    Nums.Add(Math.Max(Math.Min(CRot, Gt.CRotMaxAng), Gt.CRotMinAng))
                    _CuttingNums.Add(Nums)
                    ' The output value has its sign set by the B direction flag, and then it is
                    ' rounded after General.Rtoa and limited by the matching Rtoa-converted
                    ' maximum or minimum.
                    If Not Gt.BRotFXIsLToR Then BRot *= -1
                    If BRot > 0 Then
                        BRot = Math.Min(Math.Round(General.Rtoa(BRot), Gt.XsWs), General.Rtoa(Gt.BRotMaxAng))
                    Else
                        BRot = Math.Max(Math.Round(General.Rtoa(BRot), Gt.XsWs), General.Rtoa(Gt.BRotMinAng))
                    End If
                    If Not Gt.CRotFXIsCCW Then CRot *= -1
                    If CRot > 0 Then
                        CRot = Math.Min(Math.Round(General.Rtoa(CRot), Gt.XsWs), General.Rtoa(Gt.CRotMaxAng))
                    Else
                        CRot = Math.Max(Math.Round(General.Rtoa(CRot), Gt.XsWs), General.Rtoa(Gt.CRotMinAng))
                    End If
                    X = Math.Round(OutP.Dis * Gt.X_Scale, Gt.XsWs)
                    ' The axis direction flags flip again. With both BRotFXIsLToR and IsLToR
                    ' false, B is negated twice and keeps its original sign.
                    If Not Gt.IsLToR Then
                        X *= -1
                        BRot *= -1
                    End If
                    If Gt.YisAng Then
                        Y = Math.Round(General.Rtoa(OutP.Ang), Gt.XsWs)
                    Else
                        Y = Math.Round(OutP.Ang * OutRadius, Gt.XsWs)
                    End If
                    If Not Gt.IsCCW Then
                        Y *= -1
                        CRot *= -1
                    End If
                    ' Interior points scale Spd by the factor GetAngleDifferenceNum returns for
                    ' the previous, current and next points, while the last point keeps the plain
                    ' Spd.
                    Speed = Spd
                    If i < OutArr.Count - 1 Then
                        Speed = Me.GetAngleDifferenceNum(OutArr(i - 1), OutArr(i), OutArr(i + 1)) * Spd
                    End If
                    Speed = Math.Round(Speed, Gt.XsWs)
                    If Gt.HaveBRot And Gt.HaveCRot Then
                        GStr = Gt.G01str & SpaceStr & Gt.X_str & X.ToString & SpaceStr & Gt.Y_str & Y.ToString &
                               SpaceStr & Gt.B_str & BRot.ToString & SpaceStr & Gt.C_str & CRot.ToString &
                               SpaceStr & Gt.F_Str & Speed.ToString
                    ElseIf Gt.HaveBRot Then
                        GStr = Gt.G01str & SpaceStr & Gt.X_str & X.ToString & SpaceStr & Gt.Y_str & Y.ToString &
                               SpaceStr & Gt.B_str & BRot.ToString & SpaceStr & Gt.F_Str & Speed.ToString
                    Else
                        GStr = Gt.G01str & SpaceStr & Gt.X_str & X.ToString & SpaceStr & Gt.Y_str & Y.ToString &
                               SpaceStr & Gt.F_Str & Speed.ToString
                    End If
                    Rs.Add(GStr)
                Next
                Rs.AddRange(Gt.CuttingToolsOFF)
                ' NowP moves to the last emitted point. An exception ends output silently, and
                ' Rs comes back empty.
                NowP = OutP
            End If
        Catch ex As Exception
            Rs.Clear()
        End Try
        Return Rs
    End Function
End Class
