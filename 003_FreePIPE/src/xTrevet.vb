' Builds the cut contour for a pipe end that meets two other pipes at once, by making two xSit
' cuts of the same pipe and merging them point by point. CreateOutPutLines sizes the first xSit
' from MainPipe_OD, Ang and OffsetDis, and the second from SubPipe1_OD, OffsetDis1 and an angle
' and rotation derived from Ang, Ang1 and Ang2. OutPutLinesWithBevel adds bevel, Offset and notch
' to that result. GetCuttingLines reorders the contour, adds lead-in and lead-out and records
' lengths, and GetGcodes turns it into G-code while filling _CuttingNums. ToStrings and
' FromStrings write and read the settings as KEY:value lines.
Imports VectorDraw.Geometry
Imports VectorDraw.Professional.vdPrimaries
Public Class xTrevet
    Inherits xSit
    ''' <summary>
    ''' Outer diameter of the second pipe the cut meets; CreateOutPutLines passes it to the second
    ''' xSit as that cut's main-pipe diameter.
    ''' </summary>
    Private _SubPipe1_OD As Double
    Private _SubPipe1_T As Double
    ''' <summary>
    ''' Ang1 and Ang2 do not become a cut angle directly: CreateOutPutLines combines them with Ang
    ''' to get the second xSit's angle and rotation.
    ''' </summary>
    Private _Ang1 As Double
    Private _Ang2 As Double
    ''' <summary>
    ''' Axial offset given to the second xSit only; the first xSit uses the base OffsetDis.
    ''' </summary>
    Private _OffsetDis1 As Double
    ''' <summary>
    ''' Defaults build a branch of the same diameter as both pipes it meets. Fields are assigned
    ''' directly, so the clamping and wrapping done in the property setters do not apply to
    ''' constructor arguments.
    ''' </summary>
    Public Sub New(Optional ByVal OD_ As Double = 114.3, Optional ByVal T_ As Double = 5.0, _
                  Optional ByVal Ro_ As Double = Math.PI / 2.0, Optional ByVal Ds_ As Double = 0.0, _
                  Optional ByVal MP_OD_ As Double = 114.3, Optional ByVal MP_T_ As Double = 5.0, _
                  Optional ByVal SP_OD_ As Double = 114.3, Optional ByVal SP_T_ As Double = 5.0, _
                  Optional ByVal Ang_ As Double = Math.PI / 3, Optional ByVal Ang1_ As Double = Math.PI / 2, Optional ByVal Ang2_ As Double = 0.0, _
                  Optional ByVal Offset_ As Double = 0.0, Optional Offset1 As Double = 0.0)
        MyBase.New(OD_, T_, Ro_, Ds_, PenetrationType.Sit, MP_OD_, MP_T_, Ang_, Offset_)
        _Type = ShapeType.Trevet
        _Ang = Ang_
        _SubPipe1_OD = SP_OD_
        _SubPipe1_T = SP_T_
        _Ang1 = Ang1_
        _Ang2 = Ang2_
        _OffsetDis1 = Offset1
        ' ToStart makes every merge and bevel step below take the larger Dis; the other direction
        ' takes the smaller.
        _Director = DirectorType.ToStart

    End Sub
    ''' <summary>
    ''' Copy constructor: the base copies the shared pipe and first-cut settings, and the second-cut
    ''' settings and Director are copied here.
    ''' </summary>
    Public Sub New(ByVal Nshape As xTrevet)
        MyBase.New(Nshape)
        _Type = ShapeType.Trevet
        _Ang = Nshape.Ang
        _Ang1 = Nshape.Ang1
        _Ang2 = Nshape.Ang2
        _SubPipe1_OD = Nshape.SubPipe1_OD
        _SubPipe1_T = Nshape._SubPipe1_T
        _OffsetDis1 = Nshape._OffsetDis1
        _Director = Nshape.Director
    End Sub
    Public Property SubPipe1_OD() As Double
        Get
            Return _SubPipe1_OD
        End Get
        Set(ByVal value As Double)
            ' The second pipe may not be narrower than this pipe: the user is warned, and the
            ' value is raised to OutDiameter. With OutDiameter 114.3, setting 88.9 stores 114.3.
            If value < OutDiameter Then
                MsgBox(MyLanguage.GetString(7, 7, 31), MsgBoxStyle.OkOnly, MyLanguage.GetString(7, 7, 30))
            End If
            _SubPipe1_OD = Math.Max(value, OutDiameter)
        End Set
    End Property
    Public Property SubPipe1_T() As Double
        Get
            Return _SubPipe1_T
        End Get
        Set(ByVal value As Double)
            _SubPipe1_T = value
        End Set
    End Property
    Public Property Ang() As Double
        Get
            Return _Ang
        End Get
        Set(ByVal value As Double)
            ' Values below D1 or above D179 get a warning and are then clamped to the nearest
            ' bound, so the stored angle always lies in that range.
            If value < D1 Then
                MsgBox(MyLanguage.GetString(7, 7, 41), MsgBoxStyle.Exclamation, MyLanguage.GetString(7, 7, 40))
            ElseIf value > D179 Then
                MsgBox(MyLanguage.GetString(7, 7, 46), MsgBoxStyle.Exclamation, MyLanguage.GetString(7, 7, 45))
            End If
            _Ang = Math.Min(Math.Max(value, D1), D179)
        End Set
    End Property
    Public Property Ang1() As Double
        Get
            Return _Ang1
        End Get
        Set(ByVal value As Double)
            If value < D1 Then
                MsgBox(MyLanguage.GetString(7, 7, 41), MsgBoxStyle.Exclamation, MyLanguage.GetString(7, 7, 40))
            ElseIf value > D179 Then
                MsgBox(MyLanguage.GetString(7, 7, 46), MsgBoxStyle.Exclamation, MyLanguage.GetString(7, 7, 45))
            End If
            ' Same range rule as Ang, since Ang1 feeds the tangent and atan steps in
            ' CreateOutPutLines.
            _Ang1 = Math.Min(Math.Max(value, D1), D179)
        End Set
    End Property
    Public Property Ang2() As Double
        Get
            Return _Ang2
        End Get
        Set(ByVal value As Double)
            ' Wraps the value into the range from -pi to pi by whole turns; for example 4 becomes
            ' 4 - 2pi, about -2.283. Its sign later chooses which way the second cut's rotation is
            ' turned.
            _Ang2 = value
            Do While _Ang2 > Math.PI
                _Ang2 = _Ang2 - Math.PI * 2
            Loop
            Do While _Ang2 < -Math.PI
                _Ang2 = _Ang2 + Math.PI * 2
            Loop
        End Set
    End Property
    Public Property OffsetDis1() As Double
        Get
            Return _OffsetDis1
        End Get
        Set(ByVal value As Double)
            _OffsetDis1 = value
        End Set
    End Property
    ''' <summary>
    ''' The cut type is fixed: reading always gives Sit, and any value set is replaced by Sit.
    ''' </summary>
    Public Overloads Property CutType() As PenetrationType
        Get
            Return PenetrationType.Sit
        End Get
        Set(ByVal value As PenetrationType)
            _CutType = PenetrationType.Sit
        End Set
    End Property
    ''' <summary>
    ''' One comma-separated summary line; angles are converted with Rtoa and rounded to three
    ''' decimals, while diameters and thicknesses are written unrounded.
    ''' </summary>
    Public Overloads Function ToString() As String
        Return _Type.ToString + "," + _
        Math.Round(Rtoa(Rotation), 3).ToString + "," + _
        Math.Round(DisWithStart, 3).ToString + "," + _
        _MainPipe_OD.ToString + "," + _
        _MainPipe_T.ToString + "," + _
        Math.Round(Rtoa(_Ang), 3).ToString + "," + _
        SubPipe1_OD.ToString + "," + _
        SubPipe1_T.ToString + "," + _
        Math.Round(Rtoa(_Ang1), 3).ToString + "," + _
        Math.Round(Rtoa(_Ang2), 3).ToString
    End Function
    ''' <summary>
    ''' Angles are written in their stored, unrounded form, and the bevel settings follow as their
    ''' own block, so FromStrings can restore them.
    ''' </summary>
    Public Overloads Function ToStrings() As ArrayList
        Dim res As New ArrayList
        res.Add("START_TREVET")
        res.Add("SHAPE_TYPE:" + _Type.ToString)
        res.Add("OUTDIAMETER:" + OutDiameter.ToString)
        res.Add("THICKNESS:" + Thickness.ToString)
        res.Add("ROTATION:" + Rotation.ToString)
        res.Add("DISTANCE_FROM_SP:" + DisWithStart.ToString)
        res.Add("MAINPIPE_OD:" + _MainPipe_OD.ToString)
        res.Add("MAINPIPE_T:" + _MainPipe_T.ToString)
        res.Add("SUBPIPE_OD:" + _SubPipe1_OD.ToString)
        res.Add("SUBPIPE_T:" + _SubPipe1_T.ToString)
        res.Add("ANGLE:" + _Ang.ToString)
        res.Add("ANGLE1:" + _Ang1.ToString)
        res.Add("ANGLE2:" + _Ang2.ToString)
        res.Add("NOTE:" + Note)
        res.AddRange(Bevel.ToStrings)
        res.Add("END_TREVET")
        Return res
    End Function
    ''' <summary>
    ''' Reads lines as written by ToStrings. TempStr is "BEVEL" between START_BEVEL and END_BEVEL;
    ''' those lines are collected and handed to _Bevel.FromStrings as one block. Other lines are
    ''' split at colons and assigned through the properties, so their clamping and warnings apply,
    ''' and keys are applied in file order. SUBPIPE_OD is therefore checked against whatever
    ''' OutDiameter is current when it is read. Lines without a value and unknown keys, including
    ''' START_TREVET and END_TREVET, are ignored.
    ''' </summary>
    Public Overloads Sub FromStrings(ByVal Strs As ArrayList)
        Dim TempStr As String = ""
        Dim Bevelstrs As New ArrayList
        Dim infors As String()
        For Each str As String In Strs
            Select Case str
                Case "START_BEVEL"
                    Bevelstrs = New ArrayList
                    Bevelstrs.Add(str)
                    TempStr = "BEVEL"
                Case "END_BEVEL"
                    Bevelstrs.Add(str)
                    TempStr = ""
                    _Bevel.FromStrings(Bevelstrs)
                Case Else
                    If TempStr = "" Then
                        ' Only the first two parts are used for numbers; Val reads the leading
                        ' number, and text that is not a number gives 0.
                        infors = Split(str, ":")
                        Select Case infors(0)
                            Case "SHAPE_TYPE"
                                _Type = ShapeType.Trevet
                            Case "OUTDIAMETER"
                                If infors.Count > 1 Then OutDiameter = Val(infors(1))
                            Case "THICKNESS"
                                If infors.Count > 1 Then Thickness = Val(infors(1))
                            Case "ROTATION"
                                If infors.Count > 1 Then Rotation = Val(infors(1))
                            Case "DISTANCE_FROM_SP"
                                If infors.Count > 1 Then DisWithStart = Val(infors(1))
                            Case "MAINPIPE_OD"
                                If infors.Count > 1 Then MainPipe_OD = Val(infors(1))
                            Case "MAINPIPE_T"
                                If infors.Count > 1 Then MainPipe_T = Val(infors(1))
                            Case "SUBPIPE_OD"
                                If infors.Count > 1 Then SubPipe1_OD = Val(infors(1))
                            Case "SUBPIPE_T"
                                If infors.Count > 1 Then SubPipe1_T = Val(infors(1))
                            Case "ANGLE"
                                If infors.Count > 1 Then Ang = Val(infors(1))
                            Case "ANGLE1"
                                If infors.Count > 1 Then Ang1 = Val(infors(1))
                            Case "ANGLE2"
                                If infors.Count > 1 Then Ang2 = Val(infors(1))
                            Case "NOTE"
                                ' A note keeps all the text after its key, colons included.
                                If infors.Count > 1 Then Note = Mid(str, Len("NOTE:") + 1)
                        End Select
                    Else
                        Bevelstrs.Add(str)
                    End If
            End Select
        Next
    End Sub
    ''' <summary>
    ''' The base call mirrors the shared settings; the second cut's offset is negated here so it
    ''' mirrors along with the first.
    ''' </summary>
    Public Overloads Sub Reverse()
        MyBase.Reverse()
        _OffsetDis1 *= -1
    End Sub
    ''' <summary>
    ''' Scans both bevelled contours, without notch, and returns the point with the largest Dis
    ''' followed by the one with the smallest. The ±1.0E+200 sentinels make any real point replace
    ''' them. If the contours could not be built, an empty list is returned.
    ''' </summary>
    Public Overloads Function GetMaxpAndMinp() As ArrayList
        Dim res As New ArrayList
        Dim MaxP As New xPipePoint(0.0, -1.0E+200)
        Dim MinP As New xPipePoint(0.0, 1.0E+200)
        Dim Res12 As ArrayList = OutPutLinesWithBevel(0.03490658503988659, False, 0)
        If Res12.Count = 2 Then
            Dim Res1 As ArrayList = Res12(0)
            Dim Res2 As ArrayList = Res12(1)

            For Each obj As xPipePoint In Res1
                If obj.Dis > MaxP.Dis Then
                    MaxP = obj
                End If
                If obj.Dis < MinP.Dis Then
                    MinP = obj
                End If
            Next
            For Each obj As xPipePoint In Res2
                If obj.Dis > MaxP.Dis Then
                    MaxP = obj
                End If
                If obj.Dis < MinP.Dis Then
                    MinP = obj
                End If
            Next

            res.Add(MaxP)
            res.Add(MinP)
        End If
        Return res
    End Function
    ''' <summary>
    ''' Finds the rotation at which another end cut fits best against this one. For each trial
    ''' rotation P_Ang over a full turn, the other cut's points are turned by P_Ang. Their Dis is
    ''' compared with this cut's Dis at the same angle on the matching contour. The smallest gap
    ''' over all points is kept, and the result is the rotation whose smallest gap is largest,
    ''' returned with Ang set to that rotation and Dis set to the gap. If either contour set is
    ''' incomplete, the -1.0E+200 sentinel comes back.
    ''' </summary>
    Public Overloads Function AutoPushWithAnotherEndCut(ByRef A_Ec As xEndcut) As xPipePoint
        Dim MaxP As New xPipePoint(0.0, -1.0E+200)
        Dim Res12 As ArrayList = OutPutLinesWithBevel(0.03490658503988659, False, 0)
        Dim Res34 As ArrayList
        ' Type codes 2, 6 and 7 are cast to their own classes so that their Overloads version of
        ' OutPutLinesWithBevel is called rather than the base one. Those use a step ten times
        ' coarser than the one used for this cut.
        If A_Ec.Type = 2 Then
            Dim sit As xSit = A_Ec
            Res34 = sit.OutPutLinesWithBevel(0.3490658503988659, False, 0)
        ElseIf A_Ec.Type = 6 Then
            Dim obj As xThreeply = A_Ec
            Res34 = obj.OutPutLinesWithBevel(0.3490658503988659, False, 0)
        ElseIf A_Ec.Type = 7 Then
            Dim obj As xTrevet = A_Ec
            Res34 = obj.OutPutLinesWithBevel(0.3490658503988659, False, 0)
        Else
            Res34 = A_Ec.OutPutLinesWithBevel(0.03490658503988659, False, 0)
        End If

        If Res12.Count = 2 And Res34.Count = 2 Then
            Dim Res1 As ArrayList = Res12(0)
            Dim Res2 As ArrayList = Res12(1)
            ' Res3 and Res4 are walked together, so both contours of the other cut are taken to
            ' have the same count.
            Dim lenn As Long = Res1.Count
            Dim Res3 As ArrayList = Res34(0)
            Dim Res4 As ArrayList = Res34(1)
            Dim Stp As Double = 0.03490658503988659
            Dim StartAng As Double = 0
            Dim EndAng As Double = Math.PI * 2 - Stp
            For P_Ang As Double = StartAng To EndAng Step Stp
                Dim MinP As New xPipePoint(P_Ang, 1.0E+200)
                For Ipi As Long = 0 To Res3.Count - 1
                    Dim p1 As xPipePoint = Res3(Ipi)
                    Dim p2 As xPipePoint = Res4(Ipi)
                    ' Rotated angles are wrapped with Set0toPi2 before the lookup, so
                    ' GetDisInArrayByAng receives angles in the same span as this cut's contour.
                    Dim Np1 As New xPipePoint(Set0toPi2(p1.Ang + P_Ang), p1.Dis)
                    Dim Np2 As New xPipePoint(Set0toPi2(p2.Ang + P_Ang), p2.Dis)
                    Dim pp1 As New xPipePoint(Np1.Ang, GetDisInArrayByAng(Res1, Np1.Ang))
                    Dim pp2 As New xPipePoint(Np2.Ang, GetDisInArrayByAng(Res2, Np2.Ang))
                    ' A negative gap means the other cut reaches past this one at that angle. For
                    ' example, if the other Dis is 50 and this Dis is 30, the gap is 20.
                    Dim tempDis As Double = Np1.Dis - pp1.Dis
                    If MinP.Dis > tempDis Then
                        MinP.Dis = tempDis
                    End If
                    tempDis = Np2.Dis - pp2.Dis
                    If MinP.Dis > tempDis Then
                        MinP.Dis = tempDis
                    End If
                Next
                ' MinP is a new point for each rotation, so MaxP receives a copy and not a
                ' reference that later rotations would change.
                If MinP.Dis > MaxP.Dis Then
                    MaxP = New xPipePoint(MinP)
                End If
            Next
        End If
        Return MaxP
    End Function
    ''' <summary>
    ''' Turns the merged contours into a bevelled pair: PL1 is the first contour moved axially by
    ''' Thickness * tan(bevel angle), and PL2 is the second contour unchanged. With Thickness 5 and
    ''' a bevel angle of pi/4, Offset_Dis is 5. Offset then shifts both lists, and a notch is added
    ''' when WithNotch is set.
    ''' </summary>
    Public Overloads Function OutPutLinesWithBevel(Optional ByVal Stp As Double = D1, Optional ByVal WithNotch As Boolean = True, Optional ByVal Offset As Double = 0) As ArrayList
        Dim res As New ArrayList
        Dim PL1 As New ArrayList
        Dim PL2 As New ArrayList
        Dim L1 As New ArrayList
        Dim L2 As New ArrayList
        Dim p1 As New xPipePoint(0, 0)
        Dim p2 As New xPipePoint(0, 0)
        Dim Tp1 As New xPipePoint(0, 0)
        Dim Offset_Dis As Double = 0.0
        Dim i As Long
        Dim HalfThickness As Double
        Dim BevelDis As Double
        Dim Rr As Double
        Dim Beveltan As Double
        Dim BevelAng As Double
        res = CreateOutPutLines(Stp)
        Rr = OutDiameter / 2
        HalfThickness = Rr - Thickness
        If res.Count = 2 Then
            L1 = res(0)
            L2 = res(1)
            ' Bevel types other than the three below leave PL1 empty, so the unbevelled contour is
            ' returned without the Offset shift.
            Select Case Bevel.Type
                Case BevelType.DynamicBevel
                    ' DynamicBevel uses the bevel angle at 0 for every point, and pushes past
                    ' whichever contour lies further out. For ToStart, with L2 at 40, L1 at 42 and
                    ' Offset_Dis 5, the result is max(45, 47) = 47.
                    BevelAng = Bevel.GetBevelByAng(0.0)
                    Beveltan = Math.Tan(BevelAng)
                    Offset_Dis = Thickness * Beveltan
                    For i = 0 To L1.Count - 1
                        p1 = L2(i)
                        Tp1 = L1(i)
                        If _Director = DirectorType.ToStart Then
                            p2 = New xPipePoint(p1.Ang, Math.Max(p1.Dis + Offset_Dis, Tp1.Dis + Offset_Dis))
                        Else
                            p2 = New xPipePoint(p1.Ang, Math.Min(p1.Dis - Offset_Dis, Tp1.Dis - Offset_Dis))
                        End If
                        PL1.Add(p2)
                        PL2.Add(p1)
                    Next
                Case BevelType.FixationBevel
                    ' FixationBevel moves only the first contour by the single bevel angle taken
                    ' at 0.
                    BevelAng = Bevel.GetBevelByAng(0.0)
                    Beveltan = Math.Tan(BevelAng)
                    Offset_Dis = Thickness * Beveltan
                    For i = 0 To L1.Count - 1
                        p2 = L1(i)
                        p1 = L2(i)
                        If _Director = DirectorType.ToStart Then
                            p2 = New xPipePoint(p2.Ang, p2.Dis + Offset_Dis)
                        Else
                            p2 = New xPipePoint(p2.Ang, p2.Dis - Offset_Dis)
                        End If
                        PL1.Add(p2)
                        PL2.Add(p1)
                    Next
                Case BevelType.DynamicBevel_8Point
                    ' DynamicBevel_8Point looks up the bevel angle at each point's own angle, so
                    ' Offset_Dis varies around the pipe. Otherwise it follows the same max/min
                    ' rule as DynamicBevel.
                    For i = 0 To L1.Count - 1
                        p2 = L1(i)
                        p1 = L2(i)
                        BevelAng = Bevel.GetBevelByAng(p2.Ang)
                        Beveltan = Math.Tan(BevelAng)
                        Offset_Dis = Thickness * Beveltan
                        If _Director = DirectorType.ToStart Then
                            p2 = New xPipePoint(p1.Ang, Math.Max(p1.Dis + Offset_Dis, p2.Dis + Offset_Dis))
                        Else
                            p2 = New xPipePoint(p1.Ang, Math.Min(p1.Dis - Offset_Dis, p2.Dis - Offset_Dis))
                        End If
                        PL1.Add(p2)
                        PL2.Add(p1)
                    Next
            End Select
        End If
        If PL1.Count > 0 And PL2.Count > 0 Then
            res.Clear()
            p2 = New xPipePoint(0, 0)
            p1 = New xPipePoint(0, 0)
            ' Offset moves both contours the same way: subtracted for ToStart, added otherwise.
            If _Director = DirectorType.ToStart Then
                For Each p2 In PL1
                    p2.Dis -= Offset
                Next

                For Each p1 In PL2
                    p1.Dis -= Offset
                Next
            Else
                For Each p2 In PL1
                    p2.Dis += Offset
                Next

                For Each p1 In PL2
                    p1.Dis += Offset
                Next

            End If


            res.Add(PL1)
            res.Add(PL2)
        End If

        ' The notch is inserted after bevel and Offset, so it follows the final contour.
        If WithNotch Then
            InsertNotch(res, D1)
        End If
        Return res
    End Function
    ''' <summary>
    ''' Unbevelled merged contour; a notch is always inserted.
    ''' </summary>
    Public Overloads Function OutPutLines(Optional ByVal Stp As Double = D1) As ArrayList
        Dim res As New ArrayList
        res = CreateOutPutLines(Stp)
        InsertNotch(res, D1)
        Return res
    End Function
    ''' <summary>
    ''' Builds the cut as the union of two xSit cuts of this pipe: P_Sit1 against the pipe of
    ''' MainPipe_OD at Ang, and P_Sit2 against the pipe of SubPipe1_OD at an angle A1 and rotation
    ''' ext, both derived here. Both are sampled with the same Stp. Corresponding points are merged
    ''' by keeping the Dis further in the cut direction.
    ''' </summary>
    Private Overloads Function CreateOutPutLines(Optional ByVal Stp As Double = D1) As ArrayList
        Dim ext As Double = 0
        Dim PCA As Double
        Dim PLA As Double
        Dim ZCA As Double
        Dim ZLA As Double
        Dim PialBowAng As Double
        Dim SlongAng As Double
        Dim PialSlongAng As Double
        Dim res As New ArrayList
        Dim sit1n, sit2n As New ArrayList
        Dim Ap1, Ap2, p1, p2 As xPipePoint
        Dim A1 As Double
        Dim P_Sit1 As xSit
        Dim P_Sit2 As xSit
        Dim AnbsAng2 As Double = Math.Abs(Ang2)
        P_Sit1 = New xSit(OutDiameter, Thickness, Rotation, DisWithStart, _
                    PenetrationType.Sit, MainPipe_OD, MainPipe_T, Ang, OffsetDis)
        P_Sit1.Director = Director

        ' With Ang2 zero and equal angles, the two cuts cannot be told apart, so the user is
        ' warned and an empty list is returned. Every caller checks for a count of 2 and produces
        ' nothing in that case.
        If AnbsAng2 = 0 And Ang = Ang1 Then
            MsgBox(MyLanguage.GetString(7, 7, 51), MsgBoxStyle.OkOnly, MyLanguage.GetString(7, 7, 50))
            Return res
        End If

        ' Spherical-angle steps turning Ang, Ang1 and |Ang2| into the second cut's tilt A1 and
        ' turn SlongAng. With Ang2 = 0, and angles where atan returns its argument, PLA = Ang1 -
        ' D90, ZCA = Ang1 - Ang and ZLA = 0. That gives PialBowAng = 0, SlongAng = pi, and A1 =
        ' |Ang1 - Ang| when ZCA is not above D90.
        PCA = D90 - Ang
        PLA = Math.Atan(Math.Tan(Ang1 - D90) / Math.Cos(AnbsAng2))
        ZCA = PCA + PLA
        ZLA = Math.Atan(Math.Tan(AnbsAng2) * Math.Cos(PLA))

        If Ang <> D90 Or Ang1 <> D90 Then
            PialBowAng = Math.Atan(Math.Tan(ZLA) / Math.Sin(ZCA))
            ' The sign of PialBowAng chooses the half-turn. A value of 0.5 gives SlongAng = pi -
            ' 0.5, about 2.642, and -0.5 gives 0.5.
            If PialBowAng >= 0 Then
                SlongAng = Math.PI - PialBowAng
            Else
                SlongAng = Math.Abs(PialBowAng)
            End If
            PialSlongAng = Math.Atan(Math.Tan(ZCA) / Math.Cos(PialBowAng))
            A1 = PialSlongAng
            ' Above D90, atan has folded the angle back, so pi is added to restore it; the earlier
            ' assignment to A1 is always replaced here.
            If ZCA > D90 Then
                A1 = PialSlongAng + Math.PI
            Else
                A1 = Math.Abs(PialSlongAng)
            End If
            'Rotation
            If _Director = DirectorType.ToStart Then
                If Ang2 > 0 Then
                    ext = Rotation + SlongAng
                Else
                    ext = Rotation - SlongAng
                End If
            Else
                If Ang2 > 0 Then
                    ext = Rotation - SlongAng
                Else
                    ext = Rotation + SlongAng
                End If
            End If

        Else
            ' When both angles equal D90, the tilt is |Ang2| and the second cut sits a quarter
            ' turn from Rotation, on the side given by Ang2 and the direction.
            If Ang2 <> 0 Then
                A1 = Math.Abs(Ang2)
                If _Director = DirectorType.ToStart Then
                    If Ang2 > 0 Then
                        ext = Rotation + D90
                    Else
                        ext = Rotation - D90
                    End If
                Else
                    If Ang2 > 0 Then
                        ext = Rotation - D90
                    Else
                        ext = Rotation + D90
                    End If
                End If
            End If
        End If
        P_Sit2 = New xSit(OutDiameter, Thickness, ext, DisWithStart, PenetrationType.Sit, _
                          SubPipe1_OD, SubPipe1_T, A1, OffsetDis1)
        P_Sit2.Director = Director
        Dim P_Sit1_Res As ArrayList = P_Sit1.CreateOutPutLines(Stp)
        Dim P_Sit2_Res As ArrayList = P_Sit2.CreateOutPutLines(Stp)
        If P_Sit1_Res.Count = 2 And P_Sit2_Res.Count = 2 Then
            Dim sit1T As ArrayList = P_Sit1_Res(0)
            Dim sit1Z As ArrayList = P_Sit1_Res(1)
            Dim sit2T As ArrayList = P_Sit2_Res(0)
            Dim sit2Z As ArrayList = P_Sit2_Res(1)
            ' Merging by index needs both cuts to have the same point count; otherwise the result
            ' stays empty. For ToStart, points at Dis 30 and 45 merge to 45; in the other
            ' direction they merge to 30.
            If sit1T.Count = sit2T.Count Then
                For i As Integer = 0 To sit1T.Count - 1
                    Ap1 = sit1T(i)
                    Ap2 = sit2T(i)
                    If Director = DirectorType.ToStart Then
                        p1 = New xPipePoint(Ap1.Ang, Math.Max(Ap1.Dis, Ap2.Dis))
                    Else
                        p1 = New xPipePoint(Ap1.Ang, Math.Min(Ap1.Dis, Ap2.Dis))
                    End If

                    sit1n.Add(p1)

                    Ap1 = sit1Z(i)
                    Ap2 = sit2Z(i)
                    If Director = DirectorType.ToStart Then
                        p2 = New xPipePoint(Ap1.Ang, Math.Max(Ap1.Dis, Ap2.Dis))
                    Else
                        p2 = New xPipePoint(Ap1.Ang, Math.Min(Ap1.Dis, Ap2.Dis))
                    End If
                    sit2n.Add(p2)
                Next
                res.Add(sit1n)
                res.Add(sit2n)
            End If
        End If
        Return res
    End Function

    ''' <summary>
    ''' Produces the tool path. The bevelled contour is rotated to begin at its extreme point: the
    ''' smallest Dis for ToStart, the largest otherwise, with the first found kept on ties. Lead-in
    ''' and lead-out points are then added, and lengths are measured. NowP is the position before
    ''' the cut and is replaced by the end point. Any exception is swallowed, and whatever was built
    ''' so far is returned.
    ''' </summary>
    Public Overloads Function GetCuttingLines(ByRef NowP As xPipePoint, Optional ByVal Stp As Double = D1, Optional ByVal LeadInLen As Double = 8, Optional ByVal LeadOutLen As Double = 8, Optional ByVal Offset As Double = 0) As ArrayList
        Dim res As New ArrayList, NewP As xPipePoint, P1 As xPoint, P2 As xPoint
        Dim T1 As xPipePoint, Tf As xPipePoint
        Dim newT1 As New ArrayList
        Dim newT2 As New ArrayList
        Dim AddIndex As Long
        Try

            Dim Tres As ArrayList = OutPutLinesWithBevel(Stp, True, Offset)
            If Tres.Count = 2 Then
                Dim T1Arr As ArrayList = Tres(0)
                Dim T2Arr As ArrayList = Tres(1)
                T1 = T1Arr(0)
                For i As Long = 0 To T1Arr.Count - 1
                    Tf = T1Arr(i)
                    If _Director = DirectorType.ToStart Then
                        If T1.Dis > Tf.Dis Then
                            T1 = Tf
                            AddIndex = i
                        End If
                    Else
                        If T1.Dis < Tf.Dis Then
                            T1 = Tf
                            AddIndex = i
                        End If
                    End If
                Next
                ' Points from AddIndex to the end come first, then points 1 to AddIndex, lifted by
                ' 2pi so the angle keeps increasing. Index 0 is not re-added.
                If AddIndex > 0 Then
                    For i As Long = AddIndex To T1Arr.Count - 1
                        newT1.Add(T1Arr(i))
                        newT2.Add(T2Arr(i))
                    Next
                    For i As Long = 1 To AddIndex
                        Tf = T1Arr(i)
                        Tf = New xPipePoint(Tf.Ang + 2 * Math.PI, Tf.Dis)
                        newT1.Add(Tf)
                        Tf = T2Arr(i)
                        Tf = New xPipePoint(Tf.Ang + 2 * Math.PI, Tf.Dis)
                        newT2.Add(Tf)
                    Next
                Else
                    newT1 = T1Arr
                    newT2 = T2Arr
                End If

                If LeadInLen > 0 Then
                    Tf = newT1(0)
                    If _Director = DirectorType.ToStart Then
                        ' Lead-in starts LeadInLen back along a line at pi/3 to the circumference,
                        ' converting arc length to angle by OutRadius. With LeadInLen 8 and
                        ' OutRadius 57.15, the angle moves back about 0.070 and Dis moves about
                        ' 6.93 away from the cut side. The same point is put on both contours.
                        NewP = New xPipePoint(Tf.Ang - LeadInLen * Math.Cos(Math.PI / 3) / OutRadius, Tf.Dis - LeadInLen * Math.Sin(Math.PI / 3))
                    Else
                        NewP = New xPipePoint(Tf.Ang - LeadInLen * Math.Cos(Math.PI / 3) / OutRadius, Tf.Dis + LeadInLen * Math.Sin(Math.PI / 3))
                    End If

                    newT1.Insert(0, NewP)
                    newT2.Insert(0, NewP)
                End If
                If LeadOutLen > 0 Then
                    Tf = newT1(newT1.Count - 1)
                    If _Director = DirectorType.ToStart Then
                        ' Lead-out mirrors lead-in: the angle moves forward, Dis moves the same
                        ' way as for lead-in, and the point is appended to both contours.
                        NewP = New xPipePoint(Tf.Ang + LeadOutLen * Math.Cos(Math.PI / 3) / OutRadius, Tf.Dis - LeadOutLen * Math.Sin(Math.PI / 3))
                    Else
                        NewP = New xPipePoint(Tf.Ang + LeadOutLen * Math.Cos(Math.PI / 3) / OutRadius, Tf.Dis + LeadOutLen * Math.Sin(Math.PI / 3))
                    End If

                    newT1.Add(NewP)
                    newT2.Add(NewP)
                End If
            End If
            res.Add(newT1)
            res.Add(newT2)

            If newT1.Count > 0 Then
                ' Lengths are measured on the unrolled surface, with Dis as one axis and Ang times
                ' OutRadius as the other. _CuttingLength sums the straight segments of the outer
                ' contour, and _SpaceLength is the straight jump from NowP to the first point.
                _CuttingLength = 0
                For i As Long = 1 To newT1.Count - 1
                    Tf = newT1(i - 1)
                    P1 = New xPoint(Tf.Dis, Tf.Ang * OutRadius, 0)
                    NewP = newT1(i)
                    P2 = New xPoint(NewP.Dis, NewP.Ang * OutRadius, 0)
                    _CuttingLength += P1.Distance(P2)
                Next
                _SpaceLength = 0
                P1 = New xPoint(NowP.Dis, NowP.Ang * OutRadius, 0)
                NewP = newT1(0)
                P2 = New xPoint(NewP.Dis, NewP.Ang * OutRadius, 0)
                _SpaceLength = P1.Distance(P2)
                NowP = newT1(newT1.Count - 1)
            End If
        Catch ex As Exception

        End Try
        Return res
    End Function
    ''' <summary>
    ''' Writes G-code for the cut. A rapid move goes to the first point if the tool is not already
    ''' there, then the tool is switched on. One feed move follows for each later point, with X, Y,
    ''' B and C scaled, signed and rounded by Gt, and then the tool is switched off. _CuttingNums
    ''' gets one row per emitted point: Dis, Ang and the B and C angles clamped to Gt's limits in
    ''' radians. On any exception the code list is emptied.
    ''' </summary>
    Public Overloads Function GetGcodes(ByRef NowP As xPipePoint, ByRef Gt As xGcodeType, Optional ByVal LeadInLen As Double = 8, Optional ByVal LeadOutLen As Double = 8, Optional ByVal Spd As Double = 1000, Optional ByVal Offset As Double = 0) As ArrayList
        Dim res As New ArrayList
        Dim BRot As Double, CRot As Double, X_Fl As Double, Y_Fl As Double, T_Fl As Double
        Dim T1 As xPipePoint, T2 As xPipePoint
        Dim Sgcode As String, RowRef As ArrayList
        Dim Tres As ArrayList
        Dim T1Arr As ArrayList, T2Arr As ArrayList
        Dim ZeroPoint As New xPipePoint(0, 0)
        Dim Shome As String = ""

        Try
            _CuttingNums = New ArrayList
            If Gt.HaveSpace Then
                Shome = " "
            End If
            ' A zero start point is passed, so the lengths recorded by GetCuttingLines are
            ' measured from the origin; SetLinesAng then adjusts the angles using the real NowP.
            Tres = GetCuttingLines(ZeroPoint, Gt.AngleStp, LeadInLen, LeadOutLen, Offset)
            SetLinesAng(Tres, NowP)
            If Tres.Count = 2 Then
                T1Arr = Tres(0)
                T2Arr = Tres(1)
                DeleteFutilityPoint(T1Arr, T2Arr)
                T1 = T1Arr(0)

                If NowP.Ang <> T1.Ang Or NowP.Dis <> T1.Dis Then
                    X_Fl = Math.Round(T1.Dis * Gt.X_Scale, Gt.XsWs)
                    If Gt.YisAng Then
                        Y_Fl = Math.Round(Rtoa(T1.Ang), Gt.XsWs)
                    Else
                        Y_Fl = Math.Round(T1.Ang * OutRadius, Gt.XsWs)
                    End If
                    ' The rapid move always carries zero B and C angles.
                    BRot = 0.0
                    CRot = 0.0
                    If Not Gt.IsLToR Then
                        X_Fl = -X_Fl
                        BRot = -BRot
                    End If
                    If Not Gt.IsCCW Then
                        Y_Fl = -Y_Fl
                        CRot = -CRot
                    End If
                    If Gt.HaveBRot And Gt.HaveCRot Then
                        Sgcode = Gt.G00str + Shome + Gt.X_str + X_Fl.ToString + Shome + _
                             Gt.Y_str + Y_Fl.ToString + Shome + _
                             Gt.B_str + BRot.ToString + Shome + _
                             Gt.C_str + CRot.ToString
                    ElseIf Gt.HaveBRot Then
                        Sgcode = Gt.G00str + Shome + Gt.X_str + X_Fl.ToString + Shome + _
                              Gt.Y_str + Y_Fl.ToString + Shome + _
                              Gt.B_str + BRot.ToString
                    Else
                        Sgcode = Gt.G00str + Shome + Gt.X_str + X_Fl.ToString + Shome + _
                            Gt.Y_str + Y_Fl.ToString
                    End If
                    res.Add(Sgcode)
                    RowRef = New ArrayList

                    RowRef.Add(T1.Dis)
                    RowRef.Add(T1.Ang)
                    RowRef.Add(0.0)
                    RowRef.Add(0.0)
                    _CuttingNums.Add(RowRef)
                End If

                res.AddRange(Gt.CuttingToolsON)
                For i As Long = 1 To T1Arr.Count - 1


                    T1 = T1Arr(i)
                    T2 = T2Arr(i)
                    RowRef = New ArrayList
                    RowRef.Add(T1.Dis)
                    RowRef.Add(T1.Ang)
                    ' B tilts by the axial step between the outer and inner contour across the
                    ' wall. With a 42 to 37 step and Thickness 5, B is atan(1) = pi/4.
                    BRot = Math.Atan((T1.Dis - T2.Dis) / Thickness)
                    CRot = OutAngAndInAngToCang(T1.Ang, T2.Ang)
                    RowRef.Add(Math.Max(Math.Min(BRot, Gt.BRotMaxAng), Gt.BRotMinAng))
                    RowRef.Add(Math.Max(Math.Min(CRot, Gt.CRotMaxAng), Gt.CRotMinAng))
                    _CuttingNums.Add(RowRef)
                    If Not Gt.BRotFXIsLToR Then
                        BRot = -BRot
                    End If
                    ' Clamping is done after conversion with Rtoa and rounding, against the limits
                    ' converted the same way, so the written angle never passes the limit on its
                    ' side.
                    If BRot > 0 Then
                        BRot = Math.Min(Math.Round(Rtoa(BRot), Gt.XsWs), Rtoa(Gt.BRotMaxAng))
                    Else
                        BRot = Math.Max(Math.Round(Rtoa(BRot), Gt.XsWs), Rtoa(Gt.BRotMinAng))
                    End If
                    If Not Gt.CRotFXIsCCW Then
                        CRot = -CRot
                    End If
                    If CRot > 0 Then
                        CRot = Math.Min(Math.Round(Rtoa(CRot), Gt.XsWs), Rtoa(Gt.CRotMaxAng))
                    Else
                        CRot = Math.Max(Math.Round(Rtoa(CRot), Gt.XsWs), Rtoa(Gt.CRotMinAng))
                    End If
                    X_Fl = Math.Round(T1.Dis * Gt.X_Scale, Gt.XsWs)
                    ' A left-to-right flip reverses both X and B, and a clockwise flip reverses
                    ' both Y and C, so axis and tilt stay consistent.
                    If Not Gt.IsLToR Then
                        X_Fl = -X_Fl
                        BRot = -BRot
                    End If
                    If Gt.YisAng Then
                        Y_Fl = Math.Round(Rtoa(T1.Ang), Gt.XsWs)
                    Else
                        Y_Fl = Math.Round(T1.Ang * OutRadius, Gt.XsWs)
                    End If
                    If Not Gt.IsCCW Then
                        Y_Fl = -Y_Fl
                        CRot = -CRot
                    End If
                    T_Fl = Spd
                    'Change Speed
                    If i < T1Arr.Count - 1 Then
                        ' Interior points scale the feed by a factor from the angle at that point
                        ' between its neighbours. The last point has no next neighbour, so it
                        ' keeps Spd.
                        T_Fl = GetAngleDifferenceNum(T1Arr(i - 1), T1Arr(i), T1Arr(i + 1)) * Spd
                    End If
                    'Change End
                    T_Fl = Math.Round(T_Fl, Gt.XsWs)
                    If Gt.HaveBRot And Gt.HaveCRot Then
                        Sgcode = Gt.G01str + Shome + Gt.X_str + X_Fl.ToString + Shome + _
                             Gt.Y_str + Y_Fl.ToString + Shome + _
                             Gt.B_str + BRot.ToString + Shome + _
                             Gt.C_str + CRot.ToString + Shome + _
                             Gt.F_Str + T_Fl.ToString
                    ElseIf Gt.HaveBRot Then
                        Sgcode = Gt.G01str + Shome + Gt.X_str + X_Fl.ToString + Shome + _
                          Gt.Y_str + Y_Fl.ToString + Shome + _
                          Gt.B_str + BRot.ToString + Shome + _
                          Gt.F_Str + T_Fl.ToString
                    Else
                        Sgcode = Gt.G01str + Shome + Gt.X_str + X_Fl.ToString + Shome + _
                        Gt.Y_str + Y_Fl.ToString + Shome + _
                        Gt.F_Str + T_Fl.ToString
                    End If
                    res.Add(Sgcode)
                Next

                res.AddRange(Gt.CuttingToolsOFF)
                ' NowP is left at the last cut point, ready for the next part's rapid move.
                NowP = T1

            End If
        Catch ex As Exception
            res.Clear()
        End Try

        Return res
    End Function

End Class
