Imports System.Math

''' <summary>
''' The hole cut in this pipe (the main pipe: OD, Thickness) where a branch (SubPipe_OD, SubPipe_T)
''' passes: the branch's mate is xSit. The branch axis crosses this pipe's axis at DisWithStart (or
''' passes it OffsetDis aside), leans at Ang to it, and points out at the angle Rotation. CutType
''' says which branch surface the hole follows on each surface of this pipe: Sit (set on) the branch
''' bore, Cutin (set in) the branch outside, Penetration the branch outside on the outer surface and
''' its bore on the inner one. Lines are [outer, inner] (Ang, Dis) lists sampled by a length step,
''' like xOpen's.
''' </summary>
Public Class xPenetration
    Inherits xPipeShape
    Private _CutType As PenetrationType = PenetrationType.Sit
    Private _SubPipe_OD As Double = 114.3
    Private _SubPipe_T As Double = 5
    Private _Ang As Double = PI / 2
    Private _OffsetDis As Double = 0

    Public Sub New(Optional ByVal OD_ As Double = 114.3, Optional ByVal T_ As Double = 5, Optional ByVal Ro_ As Double = PI / 2, Optional ByVal Ds_ As Double = 200,
                   Optional ByVal CutType_ As PenetrationType = PenetrationType.Sit, Optional ByVal SP_OD_ As Double = 114.3, Optional ByVal SP_T_ As Double = 5,
                   Optional ByVal Ang_ As Double = PI / 2, Optional ByVal Offset_ As Double = 0)
        MyBase.New(OD_, T_, Ro_, Ds_)
        _Type = ShapeType.Penetration
        _CutType = CutType_
        _SubPipe_OD = SP_OD_
        _SubPipe_T = SP_T_
        Ang = Ang_
        _OffsetDis = Offset_
    End Sub
    Public Sub New(ByVal S As xPipeShape)
        MyBase.New(S)
        _Type = ShapeType.Penetration
        If TypeOf S Is xPenetration Then
            Dim P As xPenetration = S
            _CutType = P._CutType
            _SubPipe_OD = P._SubPipe_OD
            _SubPipe_T = P._SubPipe_T
            _Ang = P._Ang
            _OffsetDis = P._OffsetDis
        End If
    End Sub

    Public Property CutType() As PenetrationType
        Get
            Return _CutType
        End Get
        Set(ByVal value As PenetrationType)
            _CutType = value
        End Set
    End Property
    Public Property SubPipe_OD() As Double
        Get
            Return _SubPipe_OD
        End Get
        Set(ByVal value As Double)
            _SubPipe_OD = value
        End Set
    End Property
    Public Property SubPipe_T() As Double
        Get
            Return _SubPipe_T
        End Get
        Set(ByVal value As Double)
            _SubPipe_T = value
        End Set
    End Property
    ''' <summary>
    ''' The angle between branch and this pipe's axis, kept within 1° to 179° (π/2 is square).
    ''' </summary>
    Public Property Ang() As Double
        Get
            Return _Ang
        End Get
        Set(ByVal value As Double)
            _Ang = Min(Max(value, PI / 180), PI * 179 / 180)
        End Set
    End Property
    Public Property OffsetDis() As Double
        Get
            Return _OffsetDis
        End Get
        Set(ByVal value As Double)
            _OffsetDis = value
        End Set
    End Property

    Public Overrides Sub Reverse()
        MyBase.Reverse()
        _OffsetDis *= -1
    End Sub
    Public Overrides Function ToString() As String
        Return _Type.ToString & "," & Round(General.Rtoa(Rotation), 3).ToString & "," & Round(DisWithStart, 3).ToString & "," &
            _SubPipe_OD.ToString & "," & _SubPipe_T.ToString & "," & Round(General.Rtoa(_Ang), 3).ToString & "," &
            Round(_OffsetDis, 3).ToString & "," & _CutType.ToString
    End Function
    Public Overrides Function ToStrings() As ArrayList
        Dim Strs As New ArrayList
        Strs.Add("START_PENETRATION")
        Strs.Add("SHAPE_TYPE:" & _Type.ToString)
        Strs.Add("OUTDIAMETER:" & OutDiameter.ToString)
        Strs.Add("THICKNESS:" & Thickness.ToString)
        Strs.Add("ROTATION:" & Rotation.ToString)
        Strs.Add("DISTANCE_FROM_SP:" & DisWithStart.ToString)
        Strs.Add("SUBPIPE_OD:" & _SubPipe_OD.ToString)
        Strs.Add("SUBPIPE_T:" & _SubPipe_T.ToString)
        Strs.Add("ANGLE:" & _Ang.ToString)
        Strs.Add("OFFSET:" & _OffsetDis.ToString)
        Strs.Add("CUT_TYPE:" & _CutType.ToString)
        Strs.Add("NOTE:" & Note)
        Strs.AddRange(Bevel.ToStrings)
        Strs.Add("END_PENETRATION")
        Return Strs
    End Function
    ''' <summary>
    ''' Reads the block of ToStrings; unknown keys, blank lines and an unknown CUT_TYPE are ignored.
    ''' </summary>
    Public Overrides Sub FromStrings(ByVal Strs As ArrayList)
        Dim Key As String = ""
        Dim Tmps As New ArrayList
        For Each Str As String In Strs
            Select Case Str
                Case "START_BEVEL"
                    Tmps = New ArrayList
                    Tmps.Add(Str)
                    Key = "BEVEL"
                Case "END_BEVEL"
                    Tmps.Add(Str)
                    Key = ""
                    _Bevel.FromStrings(Tmps)
                Case ""
                Case Else
                    If Key = "" Then
                        Dim X() As String = Split(Str, ":")
                        If X.Count > 1 Then
                            Select Case X(0)
                                Case "SHAPE_TYPE" : _Type = ShapeType.Penetration
                                Case "OUTDIAMETER" : OutDiameter = Val(X(1))
                                Case "THICKNESS" : Thickness = Val(X(1))
                                Case "ROTATION" : Rotation = Val(X(1))
                                Case "DISTANCE_FROM_SP" : DisWithStart = Val(X(1))
                                Case "SUBPIPE_OD" : _SubPipe_OD = Val(X(1))
                                Case "SUBPIPE_T" : _SubPipe_T = Val(X(1))
                                Case "ANGLE" : Ang = Val(X(1))
                                Case "OFFSET" : _OffsetDis = Val(X(1))
                                Case "CUT_TYPE"
                                    Select Case X(1)
                                        Case "Cutin" : _CutType = PenetrationType.Cutin
                                        Case "Sit" : _CutType = PenetrationType.Sit
                                        Case "Penetration" : _CutType = PenetrationType.Penetration
                                    End Select
                                Case "NOTE" : Note = Mid(Str, Len("NOTE:") + 1)
                            End Select
                        End If
                    Else
                        Tmps.Add(Str)
                    End If
            End Select
        Next
    End Sub

    ''' <summary>
    ''' [outer, inner], closed (the last point repeats the first), same length, sampled at Stp mm
    ''' along the branch circumference (36 to 7200 points). A point of the branch surface of radius r
    ''' at t (from the branch axis: r·cos t aside, r·sin t across) lies y = OffsetDis + r·cos t beside
    ''' this pipe's axis and z = √(M² - y²) above it on the surface of radius M, so its angle is
    ''' Rotation + atan2(y, z) and its Dis is DisWithStart + (r·sin t + z·cos Ang) / sin Ang. For equal
    ''' pipes at π/2 the hole is 2r long and spans half the circumference.
    ''' </summary>
    Public Shadows Function OutPutLines(Optional ByVal Stp As Double = 1) As ArrayList
        Dim R As New ArrayList, OutL As New ArrayList, InL As New ArrayList
        Dim MoR As Double = OutDiameter / 2
        Dim MiR As Double = MoR - Thickness
        Dim BoR As Double = _SubPipe_OD / 2
        Dim BiR As Double = BoR - _SubPipe_T
        Dim ROut As Double = BiR, RIn As Double = BiR
        If _CutType = PenetrationType.Cutin Then
            ROut = BoR
            RIn = BoR
        ElseIf _CutType = PenetrationType.Penetration Then
            ROut = BoR
        End If
        Dim N As Integer = CInt(Min(Max(Ceiling(2 * PI * BoR / Max(Stp, 0.01)), 36), 7200))
        For k As Integer = 0 To N
            Dim t As Double = PI / 2 + 2 * PI * k / N
            OutL.Add(HolePoint(t, ROut, MoR))
            InL.Add(HolePoint(t, RIn, MiR))
        Next
        R.Add(OutL)
        R.Add(InL)
        Return R
    End Function
    Private Function HolePoint(ByVal t As Double, ByVal r As Double, ByVal M As Double) As xPipePoint
        Dim y As Double = Max(Min(_OffsetDis + r * Cos(t), M), -M)
        Dim z As Double = Sqrt(M * M - y * y)
        Return New xPipePoint(Rotation + Atan2(y, z), DisWithStart + (r * Sin(t) + z * Cos(_Ang)) / Sin(_Ang))
    End Function
    ''' <summary>
    ''' As xOpen: the outer line is moved out of the hole by Thickness·tan(bevel at angle 0), measured
    ''' from the outer line for a dynamic bevel and from the inner line for a fixation bevel; both lines
    ''' then move into the hole by the kerf Offset.
    ''' </summary>
    Public Shadows Function OutPutLinesWithBevel(Optional ByVal Stp As Double = 1, Optional ByVal Offset As Double = 0) As ArrayList
        Dim Lines As ArrayList = OutPutLines(Stp)
        Dim OutL As ArrayList = Lines(0), InL As ArrayList = Lines(1)
        Dim BaseL As ArrayList = OutL
        If Bevel.Type = BevelType.FixationBevel Then BaseL = InL
        Dim R As New ArrayList
        R.Add(OffsetLine(BaseL, OutRadius, Thickness * Tan(Bevel.GetBevelByAng(0)) - Offset))
        R.Add(OffsetLine(InL, OutRadius - Thickness, -Offset))
        Return R
    End Function
    ''' <summary>
    ''' Moves each point of a closed line by d (positive: out of the hole) along its normal on the
    ''' surface of radius R unrolled (x = Dis, y = Ang·R).
    ''' </summary>
    Private Function OffsetLine(ByVal L As ArrayList, ByVal R As Double, ByVal d As Double) As ArrayList
        Dim Res As New ArrayList
        Dim n As Integer = L.Count
        Dim Sg As Double = If(IsCCW(L), 1, -1)
        For j As Integer = 0 To n - 1
            Dim Pa As xPipePoint = L(If(j = 0, n - 2, j - 1))
            Dim Pb As xPipePoint = L(If(j = n - 1, 1, j + 1))
            Dim P As xPipePoint = L(j)
            Dim Tx As Double = Pb.Dis - Pa.Dis, Ty As Double = (Pb.Ang - Pa.Ang) * R
            Dim Tl As Double = Sqrt(Tx * Tx + Ty * Ty)
            If Tl = 0 Then Tl = 1 : Tx = 0 : Ty = 0
            Res.Add(New xPipePoint(P.Ang - Sg * Tx / Tl * d / R, P.Dis + Sg * Ty / Tl * d))
        Next
        Return Res
    End Function

    ''' <summary>
    ''' The bevelled lines with a lead-in and lead-out inside the hole (the scrap): the lead-in comes in
    ''' at 60° to the first segment, the lead-out leaves at 72° to the last, as xOpen's do. NowP gives
    ''' the travel length and then moves to the end of the path.
    ''' </summary>
    Public Shadows Function GetCuttingLines(ByRef NowP As xPipePoint, Optional ByVal Stp As Double = 1, Optional ByVal LeadInLen As Double = 8, Optional ByVal LeadOutLen As Double = 8, Optional ByVal Offset As Double = 0) As ArrayList
        Dim Lines As ArrayList = OutPutLinesWithBevel(Stp, Offset)
        Dim OutL As ArrayList = Lines(0), InL As ArrayList = Lines(1)
        Dim Sg As Double = If(IsCCW(OutL), 1, -1)
        Dim n As Integer = OutL.Count
        Dim PIn As xPipePoint = LeadPoint(OutL(0), OutL(1), OutL(0), LeadInLen, Sg * PI * 2 / 3)
        Dim POut As xPipePoint = LeadPoint(OutL(n - 2), OutL(n - 1), OutL(n - 1), LeadOutLen, Sg * PI * 2 / 5)
        If LeadInLen > 0 Then
            OutL.Insert(0, PIn)
            InL.Insert(0, PIn)
        End If
        If LeadOutLen > 0 Then
            OutL.Add(POut)
            InL.Add(POut)
        End If
        _CuttingLength = 0
        For i As Integer = 1 To OutL.Count - 1
            _CuttingLength += UnrolledDistance(OutL(i - 1), OutL(i))
        Next
        _SpaceLength = UnrolledDistance(NowP, OutL(0))
        NowP = OutL(OutL.Count - 1)
        Return Lines
    End Function
    Private Function LeadPoint(ByVal Pa As xPipePoint, ByVal Pb As xPipePoint, ByVal Pbase As xPipePoint, ByVal Len As Double, ByVal Turn As Double) As xPipePoint
        Dim Th As Double = Atan2((Pb.Ang - Pa.Ang) * OutRadius, Pb.Dis - Pa.Dis) + Turn
        Return New xPipePoint(Pbase.Ang + Len * Sin(Th) / OutRadius, Pbase.Dis + Len * Cos(Th))
    End Function
    Private Function UnrolledDistance(ByVal P1 As xPipePoint, ByVal P2 As xPipePoint) As Double
        Return New xPoint(P1.Dis, P1.Ang * OutRadius, 0).Distance(New xPoint(P2.Dis, P2.Ang * OutRadius, 0))
    End Function

    ''' <summary>
    ''' G-code for the hole, with the rows of CuttingNums, the signs, the limits and the feed factor
    ''' handled as xEndcut.GetGcodes and xOpen.GetGcodes do. An error gives no code.
    ''' </summary>
    Public Shadows Function GetGcodes(ByRef NowP As xPipePoint, ByRef Gt As xGcodeType, Optional ByVal LeadInLen As Double = 8, Optional ByVal LeadOutLen As Double = 8, Optional ByVal Spd As Double = 1000, Optional ByVal Offset As Double = 0) As ArrayList
        Dim R As New ArrayList
        Dim Sp As String = ""
        Try
            _CuttingNums = New ArrayList
            If Gt.HaveSpace Then Sp = " "
            Dim CL As ArrayList = GetCuttingLines(New xPipePoint(0, 0), Gt.LenStp, LeadInLen, LeadOutLen, Offset)
            SetLinesAng(CL, NowP)
            Dim OList As ArrayList = CL(0), IList As ArrayList = CL(1)
            DeleteFutilityPoint(OList, IList)
            Dim OP As xPipePoint = OList(0)
            If NowP.Ang <> OP.Ang Or NowP.Dis <> OP.Dis Then
                R.Add(GcodeLine(Gt.G00str, OP, 0, 0, -1, Gt, Sp))
                _CuttingNums.Add(New ArrayList From {OP.Dis, OP.Ang, 0.0, 0.0})
            End If
            R.AddRange(Gt.CuttingToolsON)
            For i As Integer = 1 To OList.Count - 1
                OP = OList(i)
                Dim IP As xPipePoint = IList(i)
                Dim B As Double = Atan((OP.Dis - IP.Dis) / Thickness)
                Dim C As Double = OutAngAndInAngToCang(OP.Ang, IP.Ang)
                _CuttingNums.Add(New ArrayList From {OP.Dis, OP.Ang, Max(Min(B, Gt.BRotMaxAng), Gt.BRotMinAng), Max(Min(C, Gt.CRotMaxAng), Gt.CRotMinAng)})
                Dim F As Double = Spd
                If i < OList.Count - 1 Then F = GetAngleDifferenceNum(OList(i - 1), OP, OList(i + 1)) * Spd
                R.Add(GcodeLine(Gt.G01str, OP, B, C, Round(F, Gt.XsWs), Gt, Sp))
            Next
            R.AddRange(Gt.CuttingToolsOFF)
            NowP = OP
        Catch ex As Exception
            R.Clear()
        End Try
        Return R
    End Function
    Private Function GcodeLine(ByVal G As String, ByVal P As xPipePoint, ByVal B As Double, ByVal C As Double, ByVal F As Double, ByVal Gt As xGcodeType, ByVal Sp As String) As String
        If Not Gt.BRotFXIsLToR Then B = -B
        If B > 0 Then B = Min(Round(Rtoa(B), Gt.XsWs), Rtoa(Gt.BRotMaxAng)) Else B = Max(Round(Rtoa(B), Gt.XsWs), Rtoa(Gt.BRotMinAng))
        If Not Gt.CRotFXIsCCW Then C = -C
        If C > 0 Then C = Min(Round(Rtoa(C), Gt.XsWs), Rtoa(Gt.CRotMaxAng)) Else C = Max(Round(Rtoa(C), Gt.XsWs), Rtoa(Gt.CRotMinAng))
        Dim X As Double = Round(P.Dis * Gt.X_Scale, Gt.XsWs)
        Dim Y As Double = If(Gt.YisAng, Round(Rtoa(P.Ang), Gt.XsWs), Round(P.Ang * OutRadius, Gt.XsWs))
        If Not Gt.IsLToR Then
            X = -X
            B = -B
        End If
        If Not Gt.IsCCW Then
            Y = -Y
            C = -C
        End If
        Dim S As String = G & Sp & Gt.X_str & X.ToString & Sp & Gt.Y_str & Y.ToString
        If Gt.HaveBRot Then S &= Sp & Gt.B_str & B.ToString
        If Gt.HaveBRot And Gt.HaveCRot Then S &= Sp & Gt.C_str & C.ToString
        If F >= 0 Then S &= Sp & Gt.F_Str & F.ToString
        Return S
    End Function
End Class
