' Models a planar end cut on a pipe and turns it into sampled profiles, text lines and G-code.
' CreateOutPutLines samples two lists of (angle, axial distance) points, list 0 on the outer
' circle and list 1 on the inner circle. OutPutLinesWithBevel shifts list 0 by the bevel and moves
' both lists by an offset, and InsertNotch cuts notches into both. GetCuttingLines reorders the
' result from its extreme point and adds lead-in and lead-out points, and GetGcodes writes machine
' lines from that. The Ang and Director setters raise _BaseDataChanged, which CreateBasePoints
' clears after rebuilding BasePoints, and CreateBasePointsWithBevel reads BasePoints as it stands.
' Several methods check Type and call the xSit, xThreeply or xTrevet variant instead.
Imports System.Math

Partial Public Class xEndcut
    Inherits xPipeShape

    ''' <summary>
    ''' Tilt of the cut plane in radians, used through Math.Tan in the profile builders; zero gives
    ''' a square cut where every sample sits at DisWithStart.
    ''' </summary>
    Protected Friend _Ang As Double
    ''' <summary>
    ''' Which way the cut faces. It sets the sign of the bevel shift, of the offset and of the lead
    ''' moves, picks Max or Min in the bevel merge, and adds PI to the sampling phase.
    ''' </summary>
    Protected Friend _Director As DirectorType = DirectorType.ToStart   '方向

    ''' <summary>
    ''' Ang_ is stored in _Ang as given, without the clamp that the Ang setter applies and without
    ''' raising _BaseDataChanged.
    ''' </summary>
    Public Sub New(Optional OD_ As Double = 114.3, Optional T_ As Double = 5, Optional Ro_ As Double = PI / 2, Optional Ds_ As Double = 0, Optional Ang_ As Double = 0)
        MyBase.New(OD_, T_, Ro_, Ds_)
        _Type = ShapeType.EndCut
        _Ang = Ang_
        _Director = DirectorType.ToStart
    End Sub
    ''' <summary>
    ''' Angle and direction are copied only when the source is itself an xEndcut; any other shape
    ''' leaves _Ang at 0 and _Director at ToStart.
    ''' </summary>
    Public Sub New(ByVal S As xPipeShape)
        MyBase.New(S)
        _Type = ShapeType.EndCut
        If TypeOf S Is xEndcut Then
            _Ang = CType(S, xEndcut)._Ang
            _Director = CType(S, xEndcut)._Director
        End If
    End Sub

    Public Property Ang() As Double
        Get
            Ang = _Ang
        End Get
        Set(ByVal value As Double)
            ' Clamps to a symmetric bound just under PI/2, so Math.Tan(Ang) in the profile
            ' builders stays finite.
            value = Math.Max(Math.Min(value, 1.5533430342749535), -1.5533430342749535)
            ' Raising the flag only on a real change avoids forcing a rebuild of BasePoints when
            ' the same angle is set again.
            If value <> _Ang Then _BaseDataChanged = True
            _Ang = value
        End Set
    End Property

    ' 方向
    Public Property Director() As DirectorType
        Get
            Director = _Director
        End Get
        Set(ByVal value As DirectorType)
            ' Direction changes the sampling phase and the bevel side, so the base points have to
            ' be rebuilt.
            If _Director <> value Then _BaseDataChanged = True
            _Director = value
        End Set
    End Property

    ''' <summary>
    ''' After the base reversal the cut faces the other way, which flips the bevel side and adds PI
    ''' to the sampling phase on the next build.
    ''' </summary>
    Public Overrides Sub Reverse()
        MyBase.Reverse()
        If _Director = DirectorType.ToStart Then
            _Director = DirectorType.ToEnd
        Else
            _Director = DirectorType.ToStart
        End If
    End Sub

    ''' <summary>
    ''' Declared Shadows, so a call through a base-typed reference does not reach it. When Type is
    ''' Sit the instance is cast to xSit, which only succeeds if it really is one.
    ''' </summary>
    Public Shadows Function ToString() As String
        If Me.Type = ShapeType.Sit Then
            Dim xx As xSit = Me
            Return xx.ToString
        End If
        ' Fields are type, rotation through General.Rtoa, distance from start, and General.Rtoa of
        ' PI/2 minus _Ang. For example, _Ang = 0 reports General.Rtoa(PI/2) in the last field.
        Return Me._Type.ToString & "," & Math.Round(General.Rtoa(Me.Rotation), 3).ToString & "," & Math.Round(Me.DisWithStart, 3).ToString & "," & Math.Round(General.Rtoa(PI / 2 - Me._Ang), 5).ToString
    End Function

    ''' <summary>
    ''' Writes a block framed by START_ENDCUT and END_ENDCUT, one KEY:value line per field, with the
    ''' bevel's own block nested inside; FromStrings reads the same keys back.
    ''' </summary>
    Public Function ToStrings() As ArrayList
        If Me.Type = ShapeType.Sit Then
            Dim xx As xSit = Me
            Return xx.ToStrings
        End If
        Dim Strs As New ArrayList
        Strs.Add("START_ENDCUT")
        Strs.Add("SHAPE_TYPE:" & Me._Type.ToString)
        Strs.Add("OUTDIAMETER:" & OutDiameter.ToString)
        Strs.Add("THICKNESS:" & Thickness.ToString)
        Strs.Add("ROTATION:" & Rotation.ToString)
        Strs.Add("DISTANCE_FROM_SP:" & DisWithStart.ToString)
        ' The angle is written as raw radians, not in the complementary form that ToString
        ' reports.
        Strs.Add("ANGLE:" & _Ang)

        ' FromStrings keeps everything after the first colon of this line, so a note may itself
        ' contain colons.
        Strs.Add("NOTE:" & Note)

        Strs.AddRange(Bevel.ToStrings)
        Strs.Add("END_ENDCUT")
        Return Strs
    End Function

    ''' <summary>
    ''' Works as a small state machine. While MyTmpType is empty, lines are parsed as KEY:value.
    ''' Between START_BEVEL and END_BEVEL, lines are only collected into Tmps, and the whole block
    ''' is handed to _Bevel.FromStrings at END_BEVEL. Frame lines, empty lines and unknown keys are
    ''' ignored.
    ''' </summary>
    Public Sub FromStrings(Strs As ArrayList)
        Dim X() As String
        Dim MyTmpType As String = ""
        Dim Tmps As New ArrayList
        For Each Value As String In Strs
            Select Case Value
                Case "START_BEVEL"
                    Tmps = New ArrayList
                    Tmps.Add(Value)
                    MyTmpType = "BEVEL"
                Case "END_BEVEL"
                    Tmps.Add(Value)
                    MyTmpType = ""
                    _Bevel.FromStrings(Tmps)
                Case ""

                Case Else
                    If MyTmpType = "" Then
                        X = Split(Value, ":")
                        Select Case X(0)
                            Case "SHAPE_TYPE"
                                ' The stored type name is not read; the shape always becomes an
                                ' EndCut.
                                _Type = ShapeType.EndCut
                            Case "OUTDIAMETER"
                                ' A key with no colon leaves the field unchanged. Val turns a
                                ' non-numeric value into 0.
                                If X.Count > 1 Then
                                    OutDiameter = Val(X(1))
                                End If
                            Case "THICKNESS"
                                If X.Count > 1 Then
                                    Thickness = Val(X(1))
                                End If
                            Case "ROTATION"
                                If X.Count > 1 Then
                                    Rotation = Val(X(1))
                                End If
                            Case "DISTANCE_FROM_SP"
                                If X.Count > 1 Then
                                    DisWithStart = Val(X(1))
                                End If
                            Case "ANGLE"
                                If X.Count > 1 Then
                                    ' Goes through the Ang setter, so a loaded angle is clamped
                                    ' and marks the base data as changed.
                                    Ang = Val(X(1))
                                End If
                            Case "NOTE"
                                If X.Count > 1 Then
                                    ' Substring is used instead of X(1), because Split would cut a
                                    ' note at its first inner colon.
                                    Note = Value.Substring(X(0).Length + 1)
                                End If
                        End Select
                    Else
                        Tmps.Add(Value)
                    End If
            End Select
        Next
    End Sub



    ''' <summary>
    ''' Samples the beveled profile at two-degree steps, without notches or offset, and scans both
    ''' lists for the largest and smallest Dis. Returns [max point, min point], or an empty list
    ''' when the profile is not two lists.
    ''' </summary>
    Public Overridable Function GetMaxpAndMinp() As ArrayList
        Dim R As New ArrayList
        ' The ±1E+200 sentinels make the first sampled point replace both extremes.
        Dim MaxP As New xPipePoint(0, -1.0E+200)
        Dim MinP As New xPipePoint(0, 1.0E+200)
        Dim Data As ArrayList
        ' Instances marked Sit, Threeply or Trevet are cast to that class so its own
        ' OutPutLinesWithBevel supplies the data.
        If Me.Type = ShapeType.Sit Then
            Dim xx As xSit = Me
            Data = xx.OutPutLinesWithBevel(PI / 180 * 2, False, 0)
        ElseIf Me.Type = ShapeType.Threeply Then
            Dim xx As xThreeply = Me
            Data = xx.OutPutLinesWithBevel(PI / 180 * 2, False, 0)
        ElseIf Me.Type = ShapeType.Trevet Then
            Dim xx As xTrevet = Me
            Data = xx.OutPutLinesWithBevel(PI / 180 * 2, False, 0)
        Else
            Data = OutPutLinesWithBevel(PI / 180 * 2, False, 0)
        End If
        If Data.Count = 2 Then
            Dim L1 As ArrayList = Data(0)
            Dim L2 As ArrayList = Data(1)
            For Each xp As xPipePoint In L1
                If xp.Dis > MaxP.Dis Then
                    MaxP = xp
                End If
                If xp.Dis < MinP.Dis Then
                    MinP = xp
                End If
            Next
            For Each xp As xPipePoint In L2
                If xp.Dis > MaxP.Dis Then
                    MaxP = xp
                End If
                If xp.Dis < MinP.Dis Then
                    MinP = xp
                End If
            Next
            R.Add(MaxP)
            R.Add(MinP)
        End If
        Return R
    End Function

    ''' <summary>
    ''' Axial length of the cut is the gap between the extreme Dis values. For example, Dis ranging
    ''' from 95 to 105 gives 10. Returns 0 when no extremes are found or any exception is raised.
    ''' </summary>
    Public Function GetLength() As Double
        Dim R As Double = 0
        Try
            Dim L As ArrayList = GetMaxpAndMinp()
            If L.Count = 2 Then
                Dim MaxP As xPipePoint = L(0)
                Dim MinP As xPipePoint = L(1)
                R = Math.Abs(MaxP.Dis - MinP.Dis)
            End If
        Catch ex As Exception

        End Try
        Return R
    End Function

    ''' <summary>
    ''' Finds the rotation of A_Ec that gives the largest clearance to this cut. Returns a point
    ''' whose Ang is that rotation and whose Dis is the clearance, or the -1E+200 sentinel when
    ''' either profile is not two lists.
    ''' </summary>
    Public Function AutoPushWithAnotherEndCut(ByRef A_Ec As xEndcut) As xPipePoint
        Dim R As New xPipePoint(0, -1.0E+200)
        If Me.Type = ShapeType.Sit Then
            Dim xx As xSit = Me
            R = xx.AutoPushWithAnotherEndCut(A_Ec)
        ElseIf Me.Type = ShapeType.Threeply Then
            Dim xx As xThreeply = Me
            R = xx.AutoPushWithAnotherEndCut(A_Ec)
        ElseIf Me.Type = ShapeType.Trevet Then
            Dim xx As xTrevet = Me
            R = xx.AutoPushWithAnotherEndCut(A_Ec)
        Else

            ' Both profiles use the same two-degree step, without notches or offset, so the
            ' samples of the two shapes line up.
            Dim My_Data As ArrayList = OutPutLinesWithBevel(PI / 180 * 2, False, 0)
            Dim A_Data As ArrayList
            If A_Ec.Type = ShapeType.Sit Then
                Dim xx As xSit = A_Ec
                A_Data = xx.OutPutLinesWithBevel(PI / 180 * 2, False, 0)
            ElseIf A_Ec.Type = ShapeType.Threeply Then
                Dim xx As xThreeply = A_Ec
                A_Data = xx.OutPutLinesWithBevel(PI / 180 * 2, False, 0)
            ElseIf A_Ec.Type = ShapeType.Trevet Then
                Dim xx As xTrevet = A_Ec
                A_Data = xx.OutPutLinesWithBevel(PI / 180 * 2, False, 0)
            Else
                A_Data = A_Ec.OutPutLinesWithBevel(PI / 180 * 2, False, 0)
            End If
            If My_Data.Count = 2 And A_Data.Count = 2 Then
                Dim My_Out_List As ArrayList = My_Data(0)
                Dim My_In_List As ArrayList = My_Data(1)
                Dim Num As Integer = My_Out_List.Count

                Dim A_Out_List As ArrayList = A_Data(0)
                Dim A_In_List As ArrayList = A_Data(1)

                Dim AngStp As Double = PI / 180 * 2
                Dim SAng As Double = 0
                Dim EAng As Double = PI * 2 - AngStp
                Dim Stp As Double = AngStp
                Dim i As Long

                ' Tries rotations from 0 in steps of two degrees up to EAng; AP starts at +1E+200
                ' so the first difference replaces it.
                For AddA As Double = SAng To EAng Step Stp
                    Dim AP As New xPipePoint(AddA, 1.0E+200)
                    ' The inner list is read with the same index as the outer one, so both lists
                    ' of A_Ec must be the same length, as the profile builders produce.
                    For i = 0 To A_Out_List.Count - 1
                        Dim A_P As xPipePoint = A_Out_List(i)
                        Dim A_In_P As xPipePoint = A_In_List(i)

                        Dim New_A_P As New xPipePoint(Graphic.Set0toPi2(A_P.Ang + AddA), A_P.Dis)
                        Dim New_A_In_P As New xPipePoint(Graphic.Set0toPi2(A_In_P.Ang + AddA), A_In_P.Dis)

                        ' This cut's distance is interpolated at the rotated angle.
                        ' GetDisInArrayByAng gives 0 for an angle outside the sampled range, and
                        ' that 0 enters the difference.
                        Dim New_My_P As xPipePoint = New xPipePoint(New_A_P.Ang, GetDisInArrayByAng(My_Out_List, New_A_P.Ang))
                        Dim New_My_In_P As xPipePoint = New xPipePoint(New_A_In_P.Ang, GetDisInArrayByAng(My_In_List, New_A_In_P.Ang))
                        Dim D1, D2 As Double
                        ' The smallest difference over all samples, outer and inner, is the
                        ' clearance for this rotation. For example, differences of 3, 5 and 2
                        ' leave AP.Dis at 2.
                        D1 = New_A_P.Dis - New_My_P.Dis
                        If AP.Dis > D1 Then
                            AP.Dis = D1
                        End If
                        D2 = New_A_In_P.Dis - New_My_In_P.Dis
                        If AP.Dis > D2 Then
                            AP.Dis = D2
                        End If
                    Next
                    ' Keeps the rotation with the largest clearance; on a tie the earlier rotation
                    ' wins, because the comparison is strict.
                    If AP.Dis > R.Dis Then
                        R = New xPipePoint(AP)
                    End If
                Next
            End If


        End If

        Return R
    End Function

    ''' <summary>
    ''' Builds the raw profile, replaces list 0 with a bevel-shifted copy and keeps list 1, then
    ''' moves both by Offset and finally adds notches when WithNotch is set. If Bevel.Type matches
    ''' none of the three cases, the raw profile is returned without the bevel shift and without the
    ''' offset.
    ''' </summary>
    Public Overridable Function OutPutLinesWithBevel(Optional Stp As Double = PI / 180 * 2, Optional WithNotch As Boolean = True, Optional Offset As Double = 0) As ArrayList
        Dim TmpLs As New ArrayList
        Dim NewOL As New ArrayList
        Dim NewIL As New ArrayList
        Dim TmpL As New ArrayList
        Dim InL As New ArrayList
        Dim ILmp As New xPipePoint(0, 0)
        Dim OTmp As New xPipePoint(0, 0)
        Dim ITmp As New xPipePoint(0, 0)
        Dim Dis As Double = 0
        TmpLs = CreateOutPutLines(Stp)
        Dim [oR] As Double = Me.OutDiameter / 2
        Dim iR As Double = [oR] - Me.Thickness

        If TmpLs.Count = 2 Then
            InL = TmpLs(0)
            TmpL = TmpLs(1)
            Dim a As Double
            Select Case Bevel.Type
                Case BevelType.DynamicBevel
                    a = Bevel.GetBevelByAng(0)
                    ' The axial shift is thickness times tan of the bevel angle. For example, a
                    ' thickness of 5 with tan(a) = 0.5 gives Dis = 2.5.
                    Dis = Thickness * Math.Tan(a)
                    For i As Long = 0 To InL.Count - 1
                        OTmp = TmpL(i)
                        ITmp = InL(i)
                        If _Director = DirectorType.ToStart Then
                            ' ToStart takes the larger of the two shifted distances, ToEnd the
                            ' smaller of the two reduced ones. For example, list 1 at 100, list 0
                            ' at 101 and Dis 2.5 give 103.5 for ToStart. The angle is taken from
                            ' the list 1 point at the same index.
                            ILmp = New xPipePoint(OTmp.Ang, Math.Max(OTmp.Dis + Dis, ITmp.Dis + Dis))
                        Else
                            ILmp = New xPipePoint(OTmp.Ang, Math.Min(OTmp.Dis - Dis, ITmp.Dis - Dis))
                        End If
                        NewIL.Add(ILmp)
                        ' List 1 keeps the same point objects, so the offset loops below change
                        ' them in place. They come from the CreateOutPutLines call made at the top
                        ' of this method.
                        NewOL.Add(OTmp)
                    Next
                Case BevelType.FixationBevel
                    a = Bevel.GetBevelByAng(0)
                    Dis = Thickness * Math.Tan(a)
                    For i As Long = 0 To InL.Count - 1
                        ILmp = InL(i)
                        OTmp = TmpL(i)
                        If _Director = DirectorType.ToStart Then
                            ' FixationBevel shifts list 0 by a constant Dis only, without the
                            ' Max against list 1 used by the two dynamic types.
                            ILmp = New xPipePoint(ILmp.Ang, ILmp.Dis + Dis)
                        Else
                            ILmp = New xPipePoint(ILmp.Ang, ILmp.Dis - Dis)
                        End If
                        NewIL.Add(ILmp)
                        NewOL.Add(OTmp)
                    Next
                Case BevelType.DynamicBevel_8Point
                    For i As Integer = 0 To InL.Count - 1
                        ILmp = InL(i)
                        OTmp = TmpL(i)
                        ITmp = InL(i)

                        ' DynamicBevel_8Point reads the bevel at each sample angle, so the shift can
                        ' vary around the pipe. The other two types apply one value to every point.
                        a = Bevel.GetBevelByAng(ILmp.Ang)
                        Dis = Thickness * Math.Tan(a)
                        If _Director = DirectorType.ToStart Then
                            ILmp = New xPipePoint(OTmp.Ang, Math.Max(OTmp.Dis + Dis, ITmp.Dis + Dis))
                        Else
                            ILmp = New xPipePoint(OTmp.Ang, Math.Min(OTmp.Dis - Dis, ITmp.Dis - Dis))
                        End If
                        NewIL.Add(ILmp)
                        NewOL.Add(OTmp)
                    Next
            End Select
        End If

        ' Only runs when a bevel case produced points, so the offset is applied only together with
        ' the bevel.
        If NewIL.Count > 0 And NewOL.Count > 0 Then
            TmpLs.Clear()
            ILmp = New xPipePoint(0, 0)
            OTmp = New xPipePoint(0, 0)
            ' The offset moves the cut against its facing direction. For example, Offset 1 moves
            ' Dis 100 to 99 for ToStart and to 101 for ToEnd.
            If _Director = DirectorType.ToStart Then
                For Each TP As xPipePoint In NewIL
                    TP.Dis -= Offset
                Next
                For Each TP As xPipePoint In NewOL
                    TP.Dis -= Offset
                Next
            Else
                For Each TP As xPipePoint In NewIL
                    TP.Dis += Offset
                Next
                For Each TP As xPipePoint In NewOL
                    TP.Dis += Offset
                Next
            End If


            ' Order is kept: index 0 is the bevel-adjusted list, index 1 the unchanged one, which
            ' is what InsertNotch and GetCuttingLines index.
            TmpLs.Add(NewIL)
            TmpLs.Add(NewOL)
        End If
        If WithNotch Then
            ' Notches are cut after the bevel and the offset, and InsertNotch may replace TmpLs
            ' through ByRef.
            InsertNotch(TmpLs, Stp)
        End If
        Return TmpLs
    End Function

    ''' <summary>
    ''' Raw profile with notches, with no bevel shift and no offset.
    ''' </summary>
    Public Overridable Function OutPutLines(Optional Stp As Double = PI / 180 * 2) As ArrayList
        Dim TmpLs As ArrayList
        TmpLs = CreateOutPutLines(Stp)
        InsertNotch(TmpLs, Stp)
        Return TmpLs
    End Function

    ''' <summary>
    ''' Samples the cut on the outer circle (list 0) and the inner circle (list 1) at angles 0 to
    ''' 2π. Each Dis is DisWithStart minus tan(Ang) times the Y of the circle point at the shifted
    ''' angle W2. For example, tan(Ang) = 1 and Y = 10 give DisWithStart - 10.
    ''' </summary>
    Public Overridable Function CreateOutPutLines(Optional Stp As Double = PI / 180 * 1) As ArrayList
        Dim R As New ArrayList
        Dim InL As New ArrayList
        Dim TmpL As New ArrayList
        Dim ITmp As New xPipePoint(0, 0)
        Dim OTmp As New xPipePoint(0, 0)

        Dim oC As New xCircle(0, 0, OutDiameter / 2)
        Dim iC As New xCircle(0, 0, OutDiameter / 2 - Thickness)
        Dim OTmpV As xPoint = Nothing
        Dim ITmpV As xPoint = Nothing
        ' Clamps the step to the range 0.1 to 10 degrees.
        Stp = Math.Max(Math.Min(Stp, PI / 180 * 10), PI / 180 * 0.1)
        ' Snaps the step so PI is a whole number of steps. For example, Stp = 0.03 gives PI/0.03 ≈
        ' 104.7, which Fix turns into 104, so Stp becomes PI/104.
        Stp = PI / Fix(PI / Stp)
        If Me.Ang = 0 Then

            ' The half step of slack makes the floating loop still include the sample at 2π
            ' despite round-off, so each list ends at the same place it starts.
            For i As Double = 0 To PI * 2 + Stp * 0.5 Step Stp
                OTmp = New xPipePoint(i, Me.DisWithStart)
                ITmp = New xPipePoint(i, Me.DisWithStart)
                TmpL.Add(OTmp)
                InL.Add(ITmp)
            Next
        Else
            Dim opr As Double = Me.OutDiameter / 2
            Dim ipr As Double = opr - Me.Thickness
            Dim W1, W2, W3 As Double
            For i As Double = 0 To PI * 2 + Stp * 0.5 Step Stp
                ' Rotation shifts where the deepest point of the cut lies around the pipe; ToEnd
                ' adds PI so the slope faces the other way.
                W2 = i - Me.Rotation - PI / 2
                If Me.Director = DirectorType.ToEnd Then
                    W2 += PI
                End If

                OTmpV = oC.AngToPoint(W2)
                ITmpV = iC.AngToPoint(W2)

                ' Outer and inner radii give different Y, so an inclined cut has different
                ' distances on the two surfaces at the same angle.
                W1 = Me.DisWithStart - Math.Tan(Me.Ang) * OTmpV.Y
                W3 = Me.DisWithStart - Math.Tan(Me.Ang) * ITmpV.Y
                OTmp = New xPipePoint(i, W1)
                ITmp = New xPipePoint(i, W3)
                TmpL.Add(OTmp)
                InL.Add(ITmp)
            Next

        End If
        ' Outer list first, inner list second; the bevel code reads index 0 as the list it shifts.
        R.Add(TmpL)
        R.Add(InL)

        Return R
    End Function

    ''' <summary>
    ''' Same sampling as CreateOutPutLines with a default step of one degree, but the result is
    ''' stored in BasePoints and the changed flag is cleared.
    ''' </summary>
    Overrides Sub CreateBasePoints(Optional Stp As Double = PI / 180 * 1)
        Dim InL As New ArrayList
        Dim TmpL As New ArrayList
        Dim ITmp As New xPipePoint(0, 0)
        Dim OTmp As New xPipePoint(0, 0)

        Dim oC As New xCircle(0, 0, OutDiameter / 2)
        Dim iC As New xCircle(0, 0, OutDiameter / 2 - Thickness)
        Dim OTmpV As xPoint = Nothing
        Dim ITmpV As xPoint = Nothing
        Stp = Math.Max(Math.Min(Stp, PI / 180 * 10), PI / 180 * 0.1)
        Stp = PI / Fix(PI / Stp)
        If Me.Ang = 0 Then

            For i As Double = 0 To PI * 2 + Stp * 0.5 Step Stp
                OTmp = New xPipePoint(i, Me.DisWithStart)
                ITmp = New xPipePoint(i, Me.DisWithStart)
                TmpL.Add(OTmp)
                InL.Add(ITmp)
            Next
        Else
            Dim opr As Double = Me.OutDiameter / 2
            Dim ipr As Double = opr - Me.Thickness
            Dim W1, W2, W3 As Double
            For i As Double = 0 To PI * 2 + Stp * 0.5 Step Stp
                W2 = i - Me.Rotation - PI / 2
                If Me.Director = DirectorType.ToEnd Then
                    W2 += PI
                End If

                OTmpV = oC.AngToPoint(W2)
                ITmpV = iC.AngToPoint(W2)

                W1 = Me.DisWithStart - Math.Tan(Me.Ang) * OTmpV.Y
                W3 = Me.DisWithStart - Math.Tan(Me.Ang) * ITmpV.Y
                OTmp = New xPipePoint(i, W1)
                ITmp = New xPipePoint(i, W3)
                TmpL.Add(OTmp)
                InL.Add(ITmp)
            Next

        End If
        ' A new list is assigned rather than clearing the old one, so an ArrayList already taken
        ' from BasePoints elsewhere keeps its contents.
        Me.BasePoints = New ArrayList
        Me.BasePoints.Add(TmpL)
        Me.BasePoints.Add(InL)
        ' Only this method clears the flag that the Ang and Director setters raise.
        _BaseDataChanged = False
    End Sub


    ''' <summary>
    ''' Applies the same three bevel rules as OutPutLinesWithBevel to the stored BasePoints, with no
    ''' offset and no notches, and stores the result in BevelPoints.
    ''' </summary>
    Overrides Sub CreateBasePointsWithBevel(Optional Stp As Double = PI / 180 * 1)
        Dim TmpLs As New ArrayList
        Dim NewOL As New ArrayList
        Dim NewIL As New ArrayList
        Dim TmpL As New ArrayList
        Dim InL As New ArrayList
        Dim ILmp As New xPipePoint(0, 0)
        Dim OTmp As New xPipePoint(0, 0)
        Dim ITmp As New xPipePoint(0, 0)
        Dim Dis As Double = 0
        ' TmpLs refers to BasePoints itself, so when no bevel case matches, BevelPoints becomes
        ' the same ArrayList as BasePoints.
        TmpLs = BasePoints
        Dim [oR] As Double = Me.OutDiameter / 2
        Dim iR As Double = [oR] - Me.Thickness

        If TmpLs.Count = 2 Then
            InL = TmpLs(0)
            TmpL = TmpLs(1)
            Dim a As Double
            Select Case Bevel.Type
                Case BevelType.DynamicBevel
                    a = Bevel.GetBevelByAng(0)
                    Dis = Thickness * Math.Tan(a)
                    For i As Long = 0 To InL.Count - 1
                        OTmp = TmpL(i)
                        ITmp = InL(i)
                        If _Director = DirectorType.ToStart Then
                            ILmp = New xPipePoint(OTmp.Ang, Math.Max(OTmp.Dis + Dis, ITmp.Dis + Dis))
                        Else
                            ILmp = New xPipePoint(OTmp.Ang, Math.Min(OTmp.Dis - Dis, ITmp.Dis - Dis))
                        End If
                        NewIL.Add(ILmp)
                        ' Index 1 of BevelPoints holds the same point objects as index 1 of
                        ' BasePoints.
                        NewOL.Add(OTmp)
                    Next
                Case BevelType.FixationBevel
                    a = Bevel.GetBevelByAng(0)
                    Dis = Thickness * Math.Tan(a)
                    For i As Long = 0 To InL.Count - 1
                        ILmp = InL(i)
                        OTmp = TmpL(i)
                        If _Director = DirectorType.ToStart Then
                            ILmp = New xPipePoint(ILmp.Ang, ILmp.Dis + Dis)
                        Else
                            ILmp = New xPipePoint(ILmp.Ang, ILmp.Dis - Dis)
                        End If
                        NewIL.Add(ILmp)
                        NewOL.Add(OTmp)
                    Next
                Case BevelType.DynamicBevel_8Point
                    For i As Integer = 0 To InL.Count - 1
                        ILmp = InL(i)
                        OTmp = TmpL(i)
                        ITmp = InL(i)

                        a = Bevel.GetBevelByAng(ILmp.Ang)
                        Dis = Thickness * Math.Tan(a)
                        If _Director = DirectorType.ToStart Then
                            ILmp = New xPipePoint(OTmp.Ang, Math.Max(OTmp.Dis + Dis, ITmp.Dis + Dis))
                        Else
                            ILmp = New xPipePoint(OTmp.Ang, Math.Min(OTmp.Dis - Dis, ITmp.Dis - Dis))
                        End If
                        NewIL.Add(ILmp)
                        NewOL.Add(OTmp)
                    Next
            End Select
        End If

        If NewIL.Count > 0 And NewOL.Count > 0 Then
            TmpLs = New ArrayList
            TmpLs.Add(NewIL)
            TmpLs.Add(NewOL)
        End If
        BevelPoints = TmpLs

        ' The bevel flag is cleared even when no bevel case matched.
        _BevelChanged = False
    End Sub

    ''' <summary>
    ''' For each notch, rebuilds list 0 using the notch's first start and end angle and list 1 using
    ''' its second pair. Samples inside the notch range move to the notch's DisWithStart, with
    ''' points at the range edges on both the profile and the notch depth. Each notch works on the
    ''' lists left by the previous one, and Na is replaced only when both rebuilt lists are
    ''' non-empty.
    ''' </summary>
    Public Sub InsertNotch(ByRef Na As ArrayList, Optional Stp As Double = PI / 180 * 1)
        Dim R1 As New ArrayList
        Dim R2 As New ArrayList
        Dim O As New xPipePoint(0, 0)
        If MyNotchs.Count > 0 And Na.Count = 2 Then
            Dim Iplist As ArrayList = Na(0)
            Dim Oplist As ArrayList = Na(1)
            ' Number of steps around the full circle, used as the last index when filling a range
            ' that wraps past 2π.
            Dim PCount As Long = Math.Round(2 * PI / Stp)

            For Each Nt As xNotch In MyNotchs
                Dim ASList As ArrayList = Nt.StartAng
                Dim AEList As ArrayList = Nt.EndAng
                R1 = New ArrayList
                R2 = New ArrayList

                Dim ASang As Double = ASList(0)
                Dim AEang As Double = AEList(0)
                ' Conversion of the quotient to Long rounds to the nearest integer, so SPL and EPL
                ' may point to the step just above the edge; the checks on O.Ang fill in the exact
                ' edge.
                Dim SPL As Long = ASang / Stp
                Dim EPL As Long = AEang / Stp

                ' A start angle above the end angle means the range wraps through 0. The list is
                ' rebuilt as notch depth from 0 to AEang, the profile strictly between AEang and
                ' ASang, then notch depth from ASang to 2π.
                If ASang > AEang Then
                    For i = 0 To EPL
                        O = New xPipePoint(i * Stp, Nt.DisWithStart)
                        R1.Add(O)
                    Next
                    If O.Ang < AEang Then
                        O = New xPipePoint(AEang, Nt.DisWithStart)
                        R1.Add(O)
                    End If
                    O = New xPipePoint(AEang, GetDisInArrayByAng(Iplist, AEang))
                    R1.Add(O)

                    For i = 0 To Iplist.Count - 1
                        Dim OTmp As xPipePoint = Iplist(i)
                        If OTmp.Ang > AEang And OTmp.Ang < ASang Then
                            R1.Add(OTmp)
                        End If
                    Next
                    O = New xPipePoint(ASang, GetDisInArrayByAng(Iplist, ASang))
                    R1.Add(O)
                    O = New xPipePoint(ASang, Nt.DisWithStart)
                    R1.Add(O)

                    For i = SPL + 1 To PCount
                        O = New xPipePoint(i * Stp, Nt.DisWithStart)
                        R1.Add(O)
                    Next
                Else
                    ' Non-wrapping range: segments before ASang keep their start point, and the
                    ' segment that crosses ASang drops to the notch depth and walks the notch up
                    ' to AEang. Segments after the range keep their end point, and segments wholly
                    ' inside it add nothing.
                    For i = 0 To Iplist.Count - 2
                        Dim OTmp As xPipePoint = Iplist(i)
                        Dim OTmp2 As xPipePoint = Iplist(i + 1)
                        If OTmp.Ang <= ASang And OTmp2.Ang > ASang Then
                            R1.Add(OTmp)
                            If OTmp2.Ang > ASang Then
                                If OTmp.Ang < ASang Then
                                    O = New xPipePoint(ASang, GetDisInArrayByAng(Iplist, ASang))
                                    R1.Add(O)
                                End If
                                O = New xPipePoint(ASang, Nt.DisWithStart)
                                R1.Add(O)
                                For j = SPL + 1 To EPL - 1
                                    O = New xPipePoint(j * Stp, Nt.DisWithStart)
                                    R1.Add(O)
                                Next
                                ' Adds the exact end edge when the last notch step stopped short
                                ' of AEang.
                                If O.Ang < AEang Then
                                    O = New xPipePoint(AEang, Nt.DisWithStart)
                                    R1.Add(O)
                                End If
                                O = New xPipePoint(AEang, GetDisInArrayByAng(Iplist, AEang))
                                R1.Add(O)
                            End If
                        Else
                            If OTmp2.Ang < ASang Then
                                R1.Add(OTmp)
                            Else
                                If OTmp2.Ang > AEang Then
                                    R1.Add(OTmp2)
                                End If
                            End If
                        End If
                    Next
                End If

                ' Same procedure for list 1 with the notch's second pair of angles.
                ASang = ASList(1)
                AEang = AEList(1)
                SPL = ASang / Stp
                EPL = AEang / Stp
                If ASang > AEang Then
                    For i = 0 To EPL
                        O = New xPipePoint(i * Stp, Nt.DisWithStart)
                        R2.Add(O)
                    Next
                    If O.Ang < AEang Then
                        O = New xPipePoint(AEang, Nt.DisWithStart)
                        R2.Add(O)
                    End If
                    O = New xPipePoint(AEang, GetDisInArrayByAng(Oplist, AEang))
                    R2.Add(O)

                    For i = 0 To Oplist.Count - 1
                        Dim OTmp As xPipePoint = Oplist(i)
                        If OTmp.Ang > AEang And OTmp.Ang < ASang Then
                            R2.Add(OTmp)
                        End If
                    Next
                    O = New xPipePoint(ASang, GetDisInArrayByAng(Oplist, ASang))
                    R2.Add(O)
                    O = New xPipePoint(ASang, Nt.DisWithStart)
                    R2.Add(O)

                    For i = SPL + 1 To PCount
                        O = New xPipePoint(i * Stp, Nt.DisWithStart)
                        R2.Add(O)
                    Next
                Else
                    For i = 0 To Oplist.Count - 2
                        Dim OTmp As xPipePoint = Oplist(i)
                        Dim OTmp2 As xPipePoint = Oplist(i + 1)
                        If OTmp.Ang <= ASang And OTmp2.Ang > ASang Then
                            R2.Add(OTmp)
                            If OTmp2.Ang > ASang Then
                                If OTmp.Ang < ASang Then
                                    O = New xPipePoint(ASang, GetDisInArrayByAng(Oplist, ASang))
                                    R2.Add(O)
                                End If
                                O = New xPipePoint(ASang, Nt.DisWithStart)
                                R2.Add(O)
                                For j = SPL + 1 To EPL - 1
                                    O = New xPipePoint(j * Stp, Nt.DisWithStart)
                                    R2.Add(O)
                                Next
                                If O.Ang < AEang Then
                                    O = New xPipePoint(AEang, Nt.DisWithStart)
                                    R2.Add(O)
                                End If
                                O = New xPipePoint(AEang, GetDisInArrayByAng(Oplist, AEang))
                                R2.Add(O)
                            End If
                        Else
                            If OTmp2.Ang < ASang Then
                                R2.Add(OTmp)
                            Else
                                If OTmp2.Ang > AEang Then
                                    R2.Add(OTmp2)
                                End If
                            End If
                        End If
                    Next
                End If
                ' The next notch is applied to the already-notched lists.
                Iplist = R1
                Oplist = R2
            Next
        End If
        If R1.Count > 0 And R2.Count > 0 Then
            Na = New ArrayList
            Na.Add(R1)
            Na.Add(R2)
        End If
    End Sub

    ''' <summary>
    ''' Linear interpolation of Dis at Nang within the first segment where P1.Ang &lt;= Nang &lt;
    ''' P2.Ang, so the list must be ascending in angle. For example, (0.1, 100) and (0.2, 110) at
    ''' Nang 0.15 give 105. Returns 0 for an empty or single-point list, or when no segment brackets
    ''' Nang, including Nang equal to the last angle.
    ''' </summary>
    Public Function GetDisInArrayByAng(ByRef Na As ArrayList, Optional Nang As Double = 0) As Double
        Dim R As Double = 0
        If Na.Count > 0 Then
            Dim P1, P2 As xPipePoint
            For i As Long = 0 To Na.Count - 2
                P1 = Na(i)
                P2 = Na(i + 1)
                If Nang >= P1.Ang And Nang < P2.Ang Then
                    R = P1.Dis + (P2.Dis - P1.Dis) * (Nang - P1.Ang) / (P2.Ang - P1.Ang)
                    Exit For
                End If
            Next
        End If
        Return R
    End Function

    ''' <summary>
    ''' Turns the final profile into the cutting path. It starts both lists at the extreme sample of
    ''' list 0, adds lead-in and lead-out points, and records the path length, the distance from
    ''' NowP to the start, and the new NowP. Any exception is swallowed, and the method then returns
    ''' whatever NewPs already holds.
    ''' </summary>
    Public Function GetCuttingLines(ByRef NowP As xPipePoint, Optional Stp As Double = PI / 180 * 1, Optional LeadInLen As Double = 8, Optional LeadOutLen As Double = 8, Optional Offset As Double = 0) As ArrayList
        Dim NewPs As New ArrayList
        Dim R As New ArrayList
        Dim R2 As New ArrayList
        Dim RP As xPipePoint
        Dim N As Long
        Try
            Dim Lines As ArrayList = OutPutLinesWithBevel(Stp, True, Offset)
            If Lines.Count = 2 Then
                Dim List1 As ArrayList = Lines(0)
                Dim List2 As ArrayList = Lines(1)
                Dim TmpP As xPipePoint = List1(0)
                Dim TmpN As Long = 0
                N = 0
                ' ToStart picks the sample with the smallest Dis, ToEnd the one with the largest;
                ' the strict comparisons keep the first of equal samples.
                For Each tp As xPipePoint In List1
                    If _Director = DirectorType.ToStart Then
                        If TmpP.Dis > tp.Dis Then
                            TmpP = tp
                            TmpN = N
                        End If
                    Else
                        If TmpP.Dis < tp.Dis Then
                            TmpP = tp
                            TmpN = N
                        End If
                    End If

                    N += 1
                Next
                If TmpN > 0 Then
                    For i As Long = TmpN To List1.Count - 1
                        R.Add(List1(i))
                        R2.Add(List2(i))
                    Next
                    ' Wrapped points get 2π added so the angle keeps rising. The loop starts at 1
                    ' because the profile closes with a sample at 2π that already stands for index
                    ' 0.
                    For i As Long = 1 To TmpN
                        RP = List1(i)
                        RP = New xPipePoint(RP.Ang + PI * 2, RP.Dis)
                        R.Add(RP)
                        RP = List2(i)
                        RP = New xPipePoint(RP.Ang + PI * 2, RP.Dis)
                        R2.Add(RP)
                    Next
                Else
                    ' Without rotation R and R2 are the same lists as List1 and List2, so the
                    ' inserts below change those lists.
                    R = List1
                    R2 = List2
                End If

                If LeadInLen > 0 Then
                    Dim HP As xPipePoint = R(0)
                    If _Director = DirectorType.ToStart Then
                        ' The lead-in runs on a 60-degree line ahead of the start. For example,
                        ' LeadInLen 8 moves 8·cos 60° = 4 along the circumference, divided by
                        ' OutRadius to get radians, and about 6.93 axially, toward smaller Dis for
                        ' ToStart.
                        RP = New xPipePoint(HP.Ang - LeadInLen * Math.Cos(60 * PI / 180) / OutRadius, HP.Dis - (LeadInLen * Math.Sin(60 * PI / 180)))
                    Else
                        RP = New xPipePoint(HP.Ang - LeadInLen * Math.Cos(60 * PI / 180) / OutRadius, HP.Dis + (LeadInLen * Math.Sin(60 * PI / 180)))
                    End If

                    R.Insert(0, RP)
                    ' The same lead point goes into both lists, so outer and inner paths begin
                    ' together with no tilt between them.
                    R2.Insert(0, RP)
                End If
                If LeadOutLen > 0 Then
                    Dim TP As xPipePoint = R(R.Count - 1)
                    If _Director = DirectorType.ToStart Then
                        ' The lead-out mirrors the lead-in, moving forward in angle from the last
                        ' point.
                        RP = New xPipePoint(TP.Ang + LeadOutLen * Math.Cos(60 * PI / 180) / OutRadius, TP.Dis - (LeadOutLen * Math.Sin(60 * PI / 180)))
                    Else
                        RP = New xPipePoint(TP.Ang + LeadOutLen * Math.Cos(60 * PI / 180) / OutRadius, TP.Dis + (LeadOutLen * Math.Sin(60 * PI / 180)))
                    End If

                    R.Add(RP)
                    R2.Add(RP)
                End If
            End If
            NewPs.Add(R)
            NewPs.Add(R2)
            If R.Count > 0 Then
                _CuttingLength = 0
                For i As Long = 1 To R.Count - 1
                    Dim _p1 As xPipePoint = R(i - 1)
                    ' Lengths are measured on the unrolled surface, with axial distance against
                    ' arc length Ang·OutRadius, as straight segments between samples.
                    Dim _dp1 As New xPoint(_p1.Dis, _p1.Ang * OutRadius, 0)
                    Dim _p2 As xPipePoint = R(i)
                    Dim _dP2 As New xPoint(_p2.Dis, _p2.Ang * OutRadius, 0)
                    _CuttingLength += _dp1.Distance(_dP2)
                Next
                _SpaceLength = 0
                Dim _dpNow As New xPoint(NowP.Dis, NowP.Ang * OutRadius, 0)
                Dim _p As xPipePoint = R(0)
                Dim _dp As New xPoint(_p.Dis, _p.Ang * OutRadius, 0)
                _SpaceLength = _dpNow.Distance(_dp)
                ' NowP ends at the last path point so the next shape's travel distance starts from
                ' there.
                NowP = R(R.Count - 1)
            End If
        Catch ex As Exception

        End Try
        Return NewPs
    End Function

    ''' <summary>
    ''' Emits one rapid move to the path start when needed, the tool-on lines, one feed move per
    ''' later point and the tool-off lines. It also records raw position and clamped B and C values
    ''' per point in _CuttingNums. Any exception leaves an empty result, though _CuttingNums may
    ''' already be partly filled.
    ''' </summary>
    Public Function GetGcodes(ByRef NowP As xPipePoint, ByRef Gt As xGcodeType, Optional LeadInLen As Double = 8, Optional LeadOutLen As Double = 8, Optional Spd As Double = 1000, Optional Offset As Double = 0) As ArrayList
        Dim R As New ArrayList

        Dim CL As ArrayList
        Dim CurList As ArrayList, OList As ArrayList, IList As ArrayList
        Dim OP As xPipePoint, IP As xPipePoint
        Dim Bevel As Double, CA As Double
        Dim LCode As String
        Dim NowPP As New xPipePoint(0, 0)
        Dim SpaceStr As String = ""
        Dim X As Double, Y As Double
        Try
            _CuttingNums = New ArrayList
            If Gt.HaveSpace Then SpaceStr = " "
            ' The path is built from a fresh NowPP at (0, 0), so _SpaceLength is measured from
            ' there, and only NowPP, not NowP, is moved.
            CL = GetCuttingLines(NowPP, Gt.AngleStp, LeadInLen, LeadOutLen, Offset)
            SetLinesAng(CL, NowP)
            If CL.Count = 2 Then
                OList = CL(0)
                IList = CL(1)
                DeleteFutilityPoint(OList, IList)
                OP = OList(0)
                ' Exact comparison: the rapid move and its _CuttingNums entry are left out only
                ' when NowP already equals the first point.
                If NowP.Ang <> OP.Ang Or NowP.Dis <> OP.Dis Then
                    X = Math.Round(OP.Dis * Gt.X_Scale, Gt.XsWs)
                    If Gt.YisAng Then
                        Y = Math.Round(General.Rtoa(OP.Ang), Gt.XsWs)
                    Else
                        ' Y is either the angle through General.Rtoa or the arc length on the
                        ' outer radius, depending on Gt.YisAng.
                        Y = Math.Round(OP.Ang * OutRadius, Gt.XsWs)
                    End If
                    Bevel = 0
                    CA = 0
                    If Not Gt.IsLToR Then
                        X *= -1
                        Bevel *= -1
                    End If
                    If Not Gt.IsCCW Then
                        Y *= -1
                        CA *= -1
                    End If

                    CurList = New ArrayList
                    CurList.Add(OP.Dis)
                    CurList.Add(OP.Ang)
                    CurList.Add(0.0)
                    CurList.Add(0.0)
                    _CuttingNums.Add(CurList)

                    If Gt.HaveBRot And Gt.HaveCRot Then
                        LCode = Gt.G00str & SpaceStr & Gt.X_str & X.ToString & SpaceStr & Gt.Y_str & Y.ToString & SpaceStr & Gt.B_str & Bevel.ToString & SpaceStr & Gt.C_str & CA.ToString
                    ElseIf Gt.HaveBRot Then
                        LCode = Gt.G00str & SpaceStr & Gt.X_str & X.ToString & SpaceStr & Gt.Y_str & Y.ToString & SpaceStr & Gt.B_str & Bevel.ToString
                    Else
                        LCode = Gt.G00str & SpaceStr & Gt.X_str & X.ToString & SpaceStr & Gt.Y_str & Y.ToString
                    End If
                    R.Add(LCode)
                End If
                R.AddRange(Gt.CuttingToolsON)
                For n As Long = 1 To OList.Count - 1
                    OP = OList(n)
                    IP = IList(n)

                    CurList = New ArrayList
                    CurList.Add(OP.Dis)
                    CurList.Add(OP.Ang)

                    ' The bevel tilt comes from the axial gap between outer and inner points
                    ' across the wall. For example, a gap of 2.5 with thickness 5 gives atan(0.5).
                    Bevel = Math.Atan((OP.Dis - IP.Dis) / Me.Thickness)
                    CA = OutAngAndInAngToCang(OP.Ang, IP.Ang)
                    ' _CuttingNums keeps the radians clamped to the machine limits, before any
                    ' sign flip, unit change or rounding.
                    CurList.Add(System.Math.Max(System.Math.Min(Bevel, Gt.BRotMaxAng), Gt.BRotMinAng))
                    CurList.Add(System.Math.Max(System.Math.Min(CA, Gt.CRotMaxAng), Gt.CRotMinAng))
                    _CuttingNums.Add(CurList)

                    ' Direction flags flip the sign first. Positive values are then clamped to the
                    ' converted maximum and the rest to the converted minimum, after rounding to
                    ' Gt.XsWs places.
                    If Not Gt.BRotFXIsLToR Then Bevel *= -1
                    If Bevel > 0 Then
                        Bevel = Math.Min(Math.Round(General.Rtoa(Bevel), Gt.XsWs), General.Rtoa(Gt.BRotMaxAng))
                    Else
                        Bevel = Math.Max(Math.Round(General.Rtoa(Bevel), Gt.XsWs), General.Rtoa(Gt.BRotMinAng))
                    End If
                    If Not Gt.CRotFXIsCCW Then CA *= -1
                    If CA > 0 Then
                        CA = Math.Min(Math.Round(General.Rtoa(CA), Gt.XsWs), General.Rtoa(Gt.CRotMaxAng))
                    Else
                        CA = Math.Max(Math.Round(General.Rtoa(CA), Gt.XsWs), General.Rtoa(Gt.CRotMinAng))
                    End If

                    X = Math.Round(OP.Dis * Gt.X_Scale, Gt.XsWs)
                    ' IsLToR mirrors both the axial position and the bevel; IsCCW below mirrors
                    ' both the Y position and the C angle.
                    If Not Gt.IsLToR Then
                        X *= -1
                        Bevel *= -1
                    End If

                    If Gt.YisAng Then
                        Y = Math.Round(General.Rtoa(OP.Ang), Gt.XsWs)
                    Else
                        Y = Math.Round(OP.Ang * OutRadius, Gt.XsWs)
                    End If
                    If Not Gt.IsCCW Then
                        Y *= -1
                        CA *= -1
                    End If

                    Dim TmpSpeed As Double = Spd
                    ' Interior points scale the feed by GetAngleDifferenceNum of the previous,
                    ' current and next points; the last point uses Spd as given.
                    If n < OList.Count - 1 Then
                        TmpSpeed = GetAngleDifferenceNum(OList(n - 1), OList(n), OList(n + 1)) * Spd
                    End If
                    TmpSpeed = Math.Round(TmpSpeed, Gt.XsWs)
                    ' C is written only together with B; with neither rotation axis only X, Y and
                    ' F are written.
                    If Gt.HaveBRot And Gt.HaveCRot Then
                        LCode = Gt.G01str & SpaceStr & Gt.X_str & X.ToString & SpaceStr & Gt.Y_str & Y.ToString & SpaceStr & Gt.B_str & Bevel.ToString & SpaceStr & Gt.C_str & CA.ToString & SpaceStr & Gt.F_Str & TmpSpeed.ToString
                    ElseIf Gt.HaveBRot Then
                        LCode = Gt.G01str & SpaceStr & Gt.X_str & X.ToString & SpaceStr & Gt.Y_str & Y.ToString & SpaceStr & Gt.B_str & Bevel.ToString & SpaceStr & Gt.F_Str & TmpSpeed.ToString
                    Else
                        LCode = Gt.G01str & SpaceStr & Gt.X_str & X.ToString & SpaceStr & Gt.Y_str & Y.ToString & SpaceStr & Gt.F_Str & TmpSpeed.ToString
                    End If
                    R.Add(LCode)
                Next
                R.AddRange(Gt.CuttingToolsOFF)
                ' Leaves NowP at the last emitted point; with a one-point path it is the first
                ' point.
                NowP = OP
            End If

        Catch ex As Exception
            R.Clear()
        End Try
        Return R
    End Function
End Class
