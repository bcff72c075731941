Imports System.Math

''' <summary>
''' The saddle end cut of a branch (this pipe: OD, Thickness) that meets a main pipe (MainPipe_OD,
''' MainPipe_T). The branch axis meets the main pipe at the angle Ang and passes OffsetDis beside the
''' main axis. DisWithStart is where the branch axis crosses the main axis (or passes it, with an
''' offset), and Rotation is the branch angle where the cut reaches furthest into the branch body.
''' CutType says which main-pipe surface each branch surface meets:
''' Sit (set on): both meet the main outer surface; Cutin (set in): both meet the main inner surface;
''' Penetration: outer meets outer and inner meets inner, so the branch wall fills the hole wall.
''' Bevel, notches, lead-in and G-code are xEndcut's, working on these lines.
''' </summary>
Public Class xSit
    Inherits xEndcut
    Protected _CutType As PenetrationType = PenetrationType.Sit
    Protected _MainPipe_OD As Double = 114.3
    Protected _MainPipe_T As Double = 5
    Protected _OffsetDis As Double = 0

    Public Sub New(Optional ByVal OD_ As Double = 114.3, Optional ByVal T_ As Double = 5, Optional ByVal Ro_ As Double = PI / 2, Optional ByVal Ds_ As Double = 0,
                   Optional ByVal CutType_ As PenetrationType = PenetrationType.Sit, Optional ByVal MP_OD_ As Double = 114.3, Optional ByVal MP_T_ As Double = 5,
                   Optional ByVal Ang_ As Double = PI / 2, Optional ByVal Offset_ As Double = 0)
        MyBase.New(OD_, T_, Ro_, Ds_, Ang_)
        _Type = ShapeType.Sit
        _CutType = CutType_
        _MainPipe_OD = MP_OD_
        _MainPipe_T = MP_T_
        _OffsetDis = Offset_
        Ang = Ang_
    End Sub
    Public Sub New(ByVal S As xPipeShape)
        MyBase.New(S)
        _Type = ShapeType.Sit
        If TypeOf S Is xSit Then
            Dim Si As xSit = S
            _CutType = Si._CutType
            _MainPipe_OD = Si._MainPipe_OD
            _MainPipe_T = Si._MainPipe_T
            _OffsetDis = Si._OffsetDis
        End If
    End Sub

    Public Property CutType() As PenetrationType
        Get
            Return _CutType
        End Get
        Set(ByVal value As PenetrationType)
            _CutType = value
            _BaseDataChanged = True
        End Set
    End Property
    Public Property MainPipe_OD() As Double
        Get
            Return _MainPipe_OD
        End Get
        Set(ByVal value As Double)
            _MainPipe_OD = value
            _BaseDataChanged = True
        End Set
    End Property
    Public Property MainPipe_T() As Double
        Get
            Return _MainPipe_T
        End Get
        Set(ByVal value As Double)
            _MainPipe_T = value
            _BaseDataChanged = True
        End Set
    End Property
    Public Property OffsetDis() As Double
        Get
            Return _OffsetDis
        End Get
        Set(ByVal value As Double)
            _OffsetDis = value
            _BaseDataChanged = True
        End Set
    End Property
    ''' <summary>
    ''' The angle between branch and main axis, kept within 1° to 179° (π/2 is square); xEndcut's own
    ''' Ang would clamp it to ±89°.
    ''' </summary>
    Public Shadows Property Ang() As Double
        Get
            Return _Ang
        End Get
        Set(ByVal value As Double)
            _Ang = Min(Max(value, PI / 180), PI * 179 / 180)
            _BaseDataChanged = True
        End Set
    End Property

    ''' <summary>
    ''' The offset changes side with the angles, so the same saddle is described from the other end.
    ''' </summary>
    Public Overrides Sub Reverse()
        MyBase.Reverse()
        _OffsetDis *= -1
    End Sub

    Public Shadows Function ToString() As String
        Return _Type.ToString & "," & Round(General.Rtoa(Rotation), 3).ToString & "," & Round(DisWithStart, 3).ToString & "," &
            _MainPipe_OD.ToString & "," & _MainPipe_T.ToString & "," & Round(General.Rtoa(_Ang), 3).ToString & "," &
            Round(_OffsetDis, 3).ToString & "," & _CutType.ToString
    End Function
    Public Shadows Function ToStrings() As ArrayList
        Dim Strs As New ArrayList
        Strs.Add("START_SIT")
        Strs.Add("SHAPE_TYPE:" & _Type.ToString)
        Strs.Add("OUTDIAMETER:" & OutDiameter.ToString)
        Strs.Add("THICKNESS:" & Thickness.ToString)
        Strs.Add("ROTATION:" & Rotation.ToString)
        Strs.Add("DISTANCE_FROM_SP:" & DisWithStart.ToString)
        Strs.Add("MAINPIPE_OD:" & _MainPipe_OD.ToString)
        Strs.Add("MAINPIPE_T:" & _MainPipe_T.ToString)
        Strs.Add("ANGLE:" & _Ang.ToString)
        Strs.Add("OFFSET:" & _OffsetDis.ToString)
        Strs.Add("CUT_TYPE:" & _CutType.ToString)
        Strs.Add("NOTE:" & Note)
        Strs.AddRange(Bevel.ToStrings)
        Strs.Add("END_SIT")
        Return Strs
    End Function
    ''' <summary>
    ''' Reads the block of ToStrings; unknown keys, blank lines and an unknown CUT_TYPE are ignored.
    ''' </summary>
    Public Shadows Sub FromStrings(ByVal Strs As ArrayList)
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
                                Case "SHAPE_TYPE" : _Type = ShapeType.Sit
                                Case "OUTDIAMETER" : OutDiameter = Val(X(1))
                                Case "THICKNESS" : Thickness = Val(X(1))
                                Case "ROTATION" : Rotation = Val(X(1))
                                Case "DISTANCE_FROM_SP" : DisWithStart = Val(X(1))
                                Case "MAINPIPE_OD" : MainPipe_OD = Val(X(1))
                                Case "MAINPIPE_T" : MainPipe_T = Val(X(1))
                                Case "ANGLE" : Ang = Val(X(1))
                                Case "OFFSET" : OffsetDis = Val(X(1))
                                Case "CUT_TYPE"
                                    Select Case X(1)
                                        Case "Cutin" : CutType = PenetrationType.Cutin
                                        Case "Sit" : CutType = PenetrationType.Sit
                                        Case "Penetration" : CutType = PenetrationType.Penetration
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
    ''' [outer, inner] over 0..2π with the step rounded as xEndcut does, both lists the same length.
    ''' A branch point at angle i on radius r lies, across the branch axis, r·cos t beside it and
    ''' r·sin t towards the main axis's direction, with t = i - Rotation + π/2. Its height over the
    ''' main axis is z = √(M² - y²), y = OffsetDis + r·cos t (0 where the branch passes the main pipe
    ''' by the side), and along the branch it lies s = (z + r·sin t·cos Ang) / sin Ang from
    ''' DisWithStart, into the body (+ for ToStart, - for ToEnd). For equal pipes at π/2 this is
    ''' s = r·|sin t|: a saddle as deep as the branch radius.
    ''' </summary>
    Public Overrides Function CreateOutPutLines(Optional ByVal Stp As Double = PI / 180 * 1) As ArrayList
        Dim R As New ArrayList, OutL As New ArrayList, InL As New ArrayList
        Dim BoR As Double = OutDiameter / 2
        Dim BiR As Double = BoR - Thickness
        Dim MoR As Double = _MainPipe_OD / 2
        Dim MiR As Double = MoR - _MainPipe_T
        Dim MForOut As Double = MoR, MForIn As Double = MoR
        If _CutType = PenetrationType.Cutin Then
            MForOut = MiR
            MForIn = MiR
        ElseIf _CutType = PenetrationType.Penetration Then
            MForIn = MiR
        End If
        Stp = Max(Min(Stp, PI / 180 * 10), PI / 180 * 0.1)
        Stp = PI / Fix(PI / Stp)
        For i As Double = 0 To PI * 2 + Stp * 0.5 Step Stp
            OutL.Add(New xPipePoint(i, SitDis(i, BoR, MForOut)))
            InL.Add(New xPipePoint(i, SitDis(i, BiR, MForIn)))
        Next
        R.Add(OutL)
        R.Add(InL)
        Return R
    End Function
    Private Function SitDis(ByVal i As Double, ByVal r As Double, ByVal M As Double) As Double
        Dim t As Double = i - Rotation + PI / 2
        Dim y As Double = _OffsetDis + r * Cos(t)
        Dim z As Double = Sqrt(Max(0, M * M - y * y))
        Dim s As Double = (z + r * Sin(t) * Cos(_Ang)) / Sin(_Ang)
        If Director = DirectorType.ToEnd Then Return DisWithStart - s
        Return DisWithStart + s
    End Function
    Overrides Sub CreateBasePoints(Optional ByVal Stp As Double = PI / 180 * 1)
        BasePoints = CreateOutPutLines(Stp)
        _BaseDataChanged = False
    End Sub

    ''' <summary>
    ''' As xEndcut's: turns A_Ec by every 2° and returns the turn (Ang) whose smallest axial gap to
    ''' this cut (Dis) is largest; Dis stays -1E+200 when either cut lacks two lines.
    ''' </summary>
    Public Shadows Function AutoPushWithAnotherEndCut(ByRef A_Ec As xEndcut) As xPipePoint
        Dim R As New xPipePoint(0, -1.0E+200)
        Dim AngStp As Double = PI / 180 * 2
        Dim My_Data As ArrayList = OutPutLinesWithBevel(AngStp, False, 0)
        Dim A_Data As ArrayList
        Select Case A_Ec.Type
            Case ShapeType.Sit
                A_Data = CType(A_Ec, xSit).OutPutLinesWithBevel(AngStp, False, 0)
            Case ShapeType.Trevet
                A_Data = CType(A_Ec, xTrevet).OutPutLinesWithBevel(AngStp, False, 0)
            Case Else
                A_Data = A_Ec.OutPutLinesWithBevel(AngStp, False, 0)
        End Select
        If My_Data.Count = 2 And A_Data.Count = 2 Then
            For AddA As Double = 0 To PI * 2 - AngStp * 0.5 Step AngStp
                Dim AP As New xPipePoint(AddA, 1.0E+200)
                For k As Integer = 0 To 1
                    For Each A_P As xPipePoint In A_Data(k)
                        Dim NA As Double = Graphic.Set0toPi2(A_P.Ang + AddA)
                        AP.Dis = Min(AP.Dis, A_P.Dis - GetDisInArrayByAng(My_Data(k), NA))
                    Next
                Next
                If AP.Dis > R.Dis Then R = New xPipePoint(AP)
            Next
        End If
        Return R
    End Function
End Class
