Imports System.Math

''' <summary>
''' Base of every cut shape on a pipe. Points are xPipePoint (Ang around the pipe in radians, Dis
''' along it), and shapes give two lists: [outer surface, inner surface]. Several subclasses hide
''' rather than override OutPutLines, GetCuttingLines, GetGcodes, ToString and ToStrings, so the
''' bodies here pick the subclass by Type, as xShape.DrawMe does. End cuts are sampled by AngStp
''' (radians), holes and outlines by LenStp (mm).
''' </summary>
Public Class xPipeShape
    Protected _Type As ShapeType = ShapeType.Shape
    Protected _OutDiameter As Double
    Protected _Thickness As Double
    Protected _Rotation As Double
    Protected _DisWithStart As Double
    Protected _Bevel As New xBevel
    Protected _BaseDataChanged As Boolean = True
    Protected _BevelChanged As Boolean = True
    Protected _CuttingNums As New ArrayList
    Protected _CuttingLength As Double = 0
    Protected _SpaceLength As Double = 0
    Private _BasePoints As New ArrayList
    Private _BevelPoints As New ArrayList
    Private _MyNotchs As New ArrayList
    Private _IsSaveGcode As Boolean = True
    Public Note As String = ""

    Public Sub New(Optional ByVal OD_ As Double = 114.3, Optional ByVal T_ As Double = 5, Optional ByVal Ro_ As Double = PI / 2, Optional ByVal Ds_ As Double = 0)
        _OutDiameter = OD_
        _Thickness = T_
        _Rotation = Ro_
        _DisWithStart = Ds_
    End Sub
    ''' <summary>
    ''' Copies the base data; the bevel is a new xBevel, the notch list a new list of the same notches.
    ''' </summary>
    Public Sub New(ByVal S As xPipeShape)
        _Type = S.Type
        _OutDiameter = S.OutDiameter
        _Thickness = S.Thickness
        _Rotation = S.Rotation
        _DisWithStart = S.DisWithStart
        _Bevel = New xBevel(S.Bevel)
        _IsSaveGcode = S.IsSaveGcode
        _MyNotchs = New ArrayList(S.MyNotchs)
        Note = S.Note
    End Sub

    Public ReadOnly Property Type() As ShapeType
        Get
            Return _Type
        End Get
    End Property
    Public Property OutDiameter() As Double
        Get
            Return _OutDiameter
        End Get
        Set(ByVal value As Double)
            If value <> _OutDiameter Then _BaseDataChanged = True
            _OutDiameter = value
        End Set
    End Property
    Public Property Thickness() As Double
        Get
            Return _Thickness
        End Get
        Set(ByVal value As Double)
            If value <> _Thickness Then _BaseDataChanged = True
            _Thickness = value
        End Set
    End Property
    Public ReadOnly Property OutRadius() As Double
        Get
            Return _OutDiameter / 2
        End Get
    End Property
    Public Property Rotation() As Double
        Get
            Return _Rotation
        End Get
        Set(ByVal value As Double)
            If value <> _Rotation Then _BaseDataChanged = True
            _Rotation = value
        End Set
    End Property
    Public Property DisWithStart() As Double
        Get
            Return _DisWithStart
        End Get
        Set(ByVal value As Double)
            If value <> _DisWithStart Then _BaseDataChanged = True
            _DisWithStart = value
        End Set
    End Property
    Public Property Bevel() As xBevel
        Get
            Return _Bevel
        End Get
        Set(ByVal value As xBevel)
            _Bevel = value
            _BevelChanged = True
        End Set
    End Property
    ''' <summary>
    ''' True for the shapes that end a pipe (EndCut, Sit, Threeply, Trevet); callers cast them to xEndcut.
    ''' </summary>
    Public ReadOnly Property IsEndCut() As Boolean
        Get
            Return _Type = ShapeType.EndCut Or _Type = ShapeType.Sit Or _Type = ShapeType.Threeply Or _Type = ShapeType.Trevet
        End Get
    End Property
    Public Property IsSaveGcode() As Boolean
        Get
            Return _IsSaveGcode
        End Get
        Set(ByVal value As Boolean)
            _IsSaveGcode = value
        End Set
    End Property
    Public ReadOnly Property CuttingLength() As Double
        Get
            Return _CuttingLength
        End Get
    End Property
    Public ReadOnly Property SpaceLength() As Double
        Get
            Return _SpaceLength
        End Get
    End Property
    ''' <summary>
    ''' Rows [Dis, Ang, B, C] of the last GetGcodes, angles in radians.
    ''' </summary>
    Public ReadOnly Property CuttingNums() As ArrayList
        Get
            Return _CuttingNums
        End Get
    End Property
    Public Property BasePoints() As ArrayList
        Get
            Return _BasePoints
        End Get
        Set(ByVal value As ArrayList)
            _BasePoints = value
        End Set
    End Property
    Public Property BevelPoints() As ArrayList
        Get
            Return _BevelPoints
        End Get
        Set(ByVal value As ArrayList)
            _BevelPoints = value
        End Set
    End Property
    Public ReadOnly Property MyNotchs() As ArrayList
        Get
            Return _MyNotchs
        End Get
    End Property

    Public Sub AddNotchToMe(ByVal N As xNotch)
        _MyNotchs.Add(N)
    End Sub
    ''' <summary>
    ''' Index -1 removes every notch; an index out of range removes none.
    ''' </summary>
    Public Sub DeleteNotch(ByVal Index As Integer)
        If Index = -1 Then
            _MyNotchs.Clear()
        ElseIf Index >= 0 And Index < _MyNotchs.Count Then
            _MyNotchs.RemoveAt(Index)
        End If
    End Sub

    ''' <summary>
    ''' Turns the shape end for end, as a pipe drawn turned 180° about Z: Dis becomes -Dis and the
    ''' angle π - angle. Subclasses flip their own director, offset or outline after calling this.
    ''' </summary>
    Public Overridable Sub Reverse()
        _Rotation = Graphic.Set0toPi2(PI - _Rotation)
        _DisWithStart = -_DisWithStart
        _BaseDataChanged = True
    End Sub

    Public Overridable Sub CreateBasePoints()
        CreateBasePoints(PI / 180 * 1)
    End Sub
    Public Overridable Sub CreateBasePoints(Optional ByVal Stp As Double = PI / 180 * 1)
        _BasePoints = OutPutLines(Stp, Stp)
        _BaseDataChanged = False
    End Sub
    Public Overridable Sub CreateBasePointsWithBevel(Optional ByVal Stp As Double = PI / 180 * 1)
        _BevelPoints = OutPutLinesWithBevel(Stp, Stp, 0)
        _BevelChanged = False
    End Sub
    Public Overridable Function OutPutLinesWithBevel() As ArrayList
        Return OutPutLinesWithBevel(PI / 180 * 2, 1, 0)
    End Function
    Public Overridable Function OutPutLines() As ArrayList
        Return OutPutLines(PI / 180 * 2, 1)
    End Function

    ''' <summary>
    ''' [outer, inner] with bevel, kerf Offset and, for end cuts, the notches. An unknown Type gives an
    ''' empty list.
    ''' </summary>
    Public Function OutPutLinesWithBevel(ByVal AngStp As Double, ByVal LenStp As Double, Optional ByVal Offset As Double = 0) As ArrayList
        Select Case _Type
            Case ShapeType.EndCut, ShapeType.Sit, ShapeType.Threeply
                Return CType(Me, xEndcut).OutPutLinesWithBevel(AngStp, True, Offset)
            Case ShapeType.Trevet
                Return CType(Me, xTrevet).OutPutLinesWithBevel(AngStp, True, Offset)
            Case ShapeType.Open
                Return CType(Me, xOpen).OutPutLinesWithBevel(LenStp, Offset)
            Case ShapeType.Penetration
                Return CType(Me, xPenetration).OutPutLinesWithBevel(LenStp, Offset)
            Case ShapeType.FLower
                Return CType(Me, xFlower).OutPutLinesWithBevel(LenStp)
            Case ShapeType.Notch
                Return CType(Me, xNotch).OutPutLinesWithBevel()
        End Select
        Return New ArrayList
    End Function
    Public Function OutPutLines(ByVal AngStp As Double, ByVal LenStp As Double) As ArrayList
        Select Case _Type
            Case ShapeType.EndCut, ShapeType.Sit, ShapeType.Threeply
                Return CType(Me, xEndcut).OutPutLines(AngStp)
            Case ShapeType.Trevet
                Return CType(Me, xTrevet).OutPutLines(AngStp)
            Case ShapeType.Open
                Return CType(Me, xOpen).OutPutLines(LenStp)
            Case ShapeType.Penetration
                Return CType(Me, xPenetration).OutPutLines(LenStp)
            Case ShapeType.FLower
                Return CType(Me, xFlower).OutPutLines(LenStp)
            Case ShapeType.Notch
                Return CType(Me, xNotch).OutPutLines()
        End Select
        Return New ArrayList
    End Function
    Public Function GetCuttingLines(ByRef NowP As xPipePoint, ByVal AngleStp As Double, ByVal LenStp As Double, Optional ByVal LeadInLen As Double = 8, Optional ByVal LeadOutLen As Double = 8, Optional ByVal Offset As Double = 0) As ArrayList
        Select Case _Type
            Case ShapeType.EndCut, ShapeType.Sit
                Return CType(Me, xEndcut).GetCuttingLines(NowP, AngleStp, LeadInLen, LeadOutLen, Offset)
            Case ShapeType.Threeply
                Return CType(Me, xThreeply).GetCuttingLines(NowP, AngleStp, LeadInLen, LeadOutLen, Offset)
            Case ShapeType.Trevet
                Return CType(Me, xTrevet).GetCuttingLines(NowP, AngleStp, LeadInLen, LeadOutLen, Offset)
            Case ShapeType.Open
                Return CType(Me, xOpen).GetCuttingLines(NowP, LenStp, LeadInLen, LeadOutLen, Offset)
            Case ShapeType.Penetration
                Return CType(Me, xPenetration).GetCuttingLines(NowP, LenStp, LeadInLen, LeadOutLen, Offset)
            Case ShapeType.FLower
                Return CType(Me, xFlower).GetCuttingLines(NowP, LenStp, LeadInLen, LeadOutLen)
        End Select
        Return New ArrayList
    End Function
    ''' <summary>
    ''' Notches give no code of their own: they are cut inside their end cut.
    ''' </summary>
    Public Function GetGcodes(ByRef NowP As xPipePoint, ByRef Gt As xGcodeType, Optional ByVal LeadInLen As Double = 8, Optional ByVal LeadOutLen As Double = 8, Optional ByVal Spd As Double = 1000, Optional ByVal Offset As Double = 0) As ArrayList
        Select Case _Type
            Case ShapeType.EndCut, ShapeType.Sit
                Return CType(Me, xEndcut).GetGcodes(NowP, Gt, LeadInLen, LeadOutLen, Spd, Offset)
            Case ShapeType.Threeply
                Return CType(Me, xThreeply).GetGcodes(NowP, Gt, LeadInLen, LeadOutLen, Spd, Offset)
            Case ShapeType.Trevet
                Return CType(Me, xTrevet).GetGcodes(NowP, Gt, LeadInLen, LeadOutLen, Spd, Offset)
            Case ShapeType.Open
                Return CType(Me, xOpen).GetGcodes(NowP, Gt, LeadInLen, LeadOutLen, Spd, Offset)
            Case ShapeType.Penetration
                Return CType(Me, xPenetration).GetGcodes(NowP, Gt, LeadInLen, LeadOutLen, Spd, Offset)
            Case ShapeType.FLower
                Return CType(Me, xFlower).GetGcodes(NowP, Gt, LeadInLen, LeadOutLen, Spd)
        End Select
        Return New ArrayList
    End Function

    Public Overrides Function ToString() As String
        Select Case _Type
            Case ShapeType.EndCut, ShapeType.Sit
                Return CType(Me, xEndcut).ToString
            Case ShapeType.Threeply
                Return CType(Me, xThreeply).ToString
            Case ShapeType.Trevet
                Return CType(Me, xTrevet).ToString
            Case ShapeType.Notch
                Return CType(Me, xNotch).ToString
            Case ShapeType.FLower
                Return CType(Me, xFlower).ToString
        End Select
        Return _Type.ToString & "," & Round(General.Rtoa(_Rotation), 3).ToString & "," & Round(_DisWithStart, 3).ToString
    End Function
    ''' <summary>
    ''' The shape's file block; a plain shape (Type Shape) writes none.
    ''' </summary>
    Public Overridable Function ToStrings() As ArrayList
        Select Case _Type
            Case ShapeType.EndCut, ShapeType.Sit
                Return CType(Me, xEndcut).ToStrings
            Case ShapeType.Threeply
                Return CType(Me, xThreeply).ToStrings
            Case ShapeType.Trevet
                Return CType(Me, xTrevet).ToStrings
            Case ShapeType.Notch
                Return CType(Me, xNotch).ToStrings
            Case ShapeType.FLower
                Return CType(Me, xFlower).ToStrings
        End Select
        Return New ArrayList
    End Function
    Public Overridable Sub FromStrings(ByVal Strs As ArrayList)
        Select Case _Type
            Case ShapeType.EndCut
                CType(Me, xEndcut).FromStrings(Strs)
            Case ShapeType.Sit
                CType(Me, xSit).FromStrings(Strs)
            Case ShapeType.Threeply
                CType(Me, xThreeply).FromStrings(Strs)
            Case ShapeType.Trevet
                CType(Me, xTrevet).FromStrings(Strs)
            Case ShapeType.Notch
                CType(Me, xNotch).FromStrings(Strs)
            Case ShapeType.FLower
                CType(Me, xFlower).FromStrings(Strs)
        End Select
    End Sub

    ''' <summary>
    ''' Makes the angles of every list continuous and starts them the nearest whole turn from
    ''' NowP.Ang, so the pipe never turns back a full revolution between cuts. Lists come in pairs
    ''' [outer, inner, outer, inner ...]; an inner point follows its outer partner and each pair starts
    ''' from the end of the pair before. Points are replaced, never moved, since the lead points are
    ''' shared by both lists.
    ''' </summary>
    Public Sub SetLinesAng(ByRef Lines As ArrayList, ByRef NowP As xPipePoint)
        Dim RefAng As Double = NowP.Ang
        For k As Integer = 0 To Lines.Count - 1 Step 2
            Dim L1 As ArrayList = Lines(k)
            For j As Integer = 0 To L1.Count - 1
                Dim P As xPipePoint = L1(j)
                L1(j) = New xPipePoint(NearAng(P.Ang, RefAng), P.Dis)
                RefAng = CType(L1(j), xPipePoint).Ang
            Next
            If k + 1 < Lines.Count Then
                Dim L2 As ArrayList = Lines(k + 1)
                For j As Integer = 0 To L2.Count - 1
                    Dim P As xPipePoint = L2(j)
                    Dim Partner As Double = RefAng
                    If j < L1.Count Then Partner = CType(L1(j), xPipePoint).Ang
                    L2(j) = New xPipePoint(NearAng(P.Ang, Partner), P.Dis)
                Next
            End If
        Next
    End Sub
    Private Function NearAng(ByVal Ang As Double, ByVal RefAng As Double) As Double
        Return Ang + 2 * PI * Round((RefAng - Ang) / (2 * PI))
    End Function
    ''' <summary>
    ''' Removes, from both lists together, a point that repeats the one before it in both lists, or
    ''' that lies on the straight run from its neighbours in both lists. The lists keep equal length.
    ''' </summary>
    Public Sub DeleteFutilityPoint(ByRef L1 As ArrayList, ByRef L2 As ArrayList)
        Dim j As Integer = 1
        Do While j < Math.Min(L1.Count, L2.Count)
            Dim Same As Boolean = IsSamePoint(L1(j - 1), L1(j)) And IsSamePoint(L2(j - 1), L2(j))
            Dim OnRun As Boolean = False
            If j < Math.Min(L1.Count, L2.Count) - 1 Then
                OnRun = IsOnRun(L1(j - 1), L1(j), L1(j + 1)) And IsOnRun(L2(j - 1), L2(j), L2(j + 1))
            End If
            If Same Or OnRun Then
                L1.RemoveAt(j)
                L2.RemoveAt(j)
            Else
                j += 1
            End If
        Loop
    End Sub
    Private Function IsSamePoint(ByVal P0 As xPipePoint, ByVal P1 As xPipePoint) As Boolean
        Return Abs(P0.Ang - P1.Ang) < 0.0000001 And Abs(P0.Dis - P1.Dis) < 0.0000001
    End Function
    Private Function IsOnRun(ByVal P0 As xPipePoint, ByVal P1 As xPipePoint, ByVal P2 As xPipePoint) As Boolean
        Dim A1 As Double = P1.Ang - P0.Ang, D1 As Double = P1.Dis - P0.Dis
        Dim A2 As Double = P2.Ang - P1.Ang, D2 As Double = P2.Dis - P1.Dis
        Dim L1 As Double = Sqrt(A1 * A1 + D1 * D1), L2 As Double = Sqrt(A2 * A2 + D2 * D2)
        If L1 = 0 Or L2 = 0 Then Return False
        Return Abs(A1 * D2 - A2 * D1) <= 0.000000001 * L1 * L2 And A1 * A2 + D1 * D2 > 0
    End Function
    ''' <summary>
    ''' Side tilt of the torch (C axis, radians) for a cut through the outer point at outAng and the
    ''' inner point at inAng, seen in the pipe's cross-section: 0 when both lie on one radius,
    ''' positive when the inner point lies further counterclockwise.
    ''' </summary>
    Public Function OutAngAndInAngToCang(ByVal outAng As Double, ByVal inAng As Double) As Double
        Dim Ro As Double = OutRadius
        Dim Ri As Double = Ro - _Thickness
        Dim d As Double = inAng - outAng
        d = Atan2(Sin(d), Cos(d))
        Return Atan2(Ri * Sin(d), Ro - Ri * Cos(d))
    End Function
    ''' <summary>
    ''' Feed factor at p1: 1 on a straight run, falling linearly with the turn between the segments
    ''' p0-p1 and p1-p2 (measured on the unrolled outer surface) to 0.5 for a full reversal.
    ''' </summary>
    Public Function GetAngleDifferenceNum(ByVal p0 As xPipePoint, ByVal p1 As xPipePoint, ByVal p2 As xPipePoint) As Double
        Dim X1 As Double = p1.Dis - p0.Dis, Y1 As Double = (p1.Ang - p0.Ang) * OutRadius
        Dim X2 As Double = p2.Dis - p1.Dis, Y2 As Double = (p2.Ang - p1.Ang) * OutRadius
        If (X1 = 0 And Y1 = 0) Or (X2 = 0 And Y2 = 0) Then Return 1
        Dim Turn As Double = Abs(Atan2(X1 * Y2 - Y1 * X2, X1 * X2 + Y1 * Y2))
        Return 1 - Turn / (2 * PI)
    End Function
    ''' <summary>
    ''' Orientation of a closed contour drawn with Dis as x and Ang as y.
    ''' </summary>
    Public Function IsCCW(ByVal Line As ArrayList) As Boolean
        Dim Ps As New ArrayList
        For Each P As xPipePoint In Line
            Ps.Add(New xPoint(P.Dis, P.Ang, 0))
        Next
        Return Graphic.Isconterclockwise(Ps)
    End Function
End Class
