''' <summary>
''' Models a notch (a slot of a set width) cut through a pipe wall at one angular position and one
''' distance from the start, working on the diameter, thickness, rotation, distance, note and bevel
''' it inherits from xPipeShape. Width and Director are its own state, and Reverse flips the
''' director along with the base reversal. The angle properties and OutPutLines both find where
''' lines half the width from the notch axis cross the outer and inner wall circles. ToStrings and
''' FromStrings write and read a keyed text block whose line order matters when loading.
''' </summary>
Public Class xNotch
    Inherits xPipeShape
    ''' <summary>
    ''' Slot width, limited by the Width setter to the range from 2 up to the inner diameter.
    ''' </summary>
    Private _Width As Double
    ''' <summary>
    ''' Which way the notch faces along the pipe; Reverse swaps it.
    ''' </summary>
    Private _Director As DirectorType = DirectorType.ToStart
    Public Sub New(Optional ByVal OD_ As Double = 114.3, Optional ByVal T_ As Double = 5, _
                   Optional ByVal Ro_ As Double = Math.PI / 2, Optional ByVal Ds_ As Double = 100, _
                   Optional ByVal Width_ As Double = 10, Optional ByVal Direc_ As DirectorType = DirectorType.ToStart)
        MyBase.New(OD_, T_, Ro_, Ds_)
        _Type = ShapeType.Notch
        _Width = Width_
        _Director = Direc_
    End Sub
    Public Sub New(ByVal S As xPipeShape)
        MyBase.New(S)
        _Type = ShapeType.Notch
        ' Width and director are copied only from another xNotch; any other shape leaves _Width at
        ' 0 and _Director at ToStart.
        If TypeOf S Is xNotch Then
            _Width = CType(S, xNotch)._Width
            _Director = CType(S, xNotch)._Director
        End If
    End Sub
    Public Property Width As Double
        Get
            Return _Width
        End Get
        Set(ByVal value As Double)
            ' Example: OD 114.3 and T 5 give an upper limit of 104.3, so setting 120 stores 104.3
            ' and setting 1 stores 2.
            _Width = Math.Max(2, Math.Min(value, OutDiameter - Thickness * 2))
        End Set
    End Property
    ''' <summary>
    ''' Because this shadows rather than overrides, a call made through an xPipeShape reference runs
    ''' only the base Reverse and leaves Director unchanged.
    ''' </summary>
    Public Shadows Sub Reverse()
        MyBase.Reverse()
        If _Director = DirectorType.ToStart Then
            _Director = DirectorType.ToEnd
        Else
            _Director = DirectorType.ToStart
        End If

    End Sub
    Public Property Director As DirectorType
        Get
            Return _Director
        End Get
        Set(ByVal value As DirectorType)
            _Director = value
        End Set
    End Property
    ''' <summary>
    ''' Holds two angles, outer wall first and then inner wall, each Rotation minus the angle
    ''' xCircle.PointToAng gives for the point where the line half the width from the axis meets
    ''' that circle, passed through Graphic.Set0toPi2.
    ''' </summary>
    Public ReadOnly Property StartAng As ArrayList
        Get
            Dim w As ArrayList = New ArrayList
            Dim a As Double
            Dim C As xCircle = New xCircle(0, 0, OutDiameter / 2)
            Dim x As Double
            Dim y As Double = _Width / 2
            ' Example: OD 114.3 and width 10 give R 57.15, y 5 and x = sqrt(3266.12 - 25), about
            ' 56.93.
            x = Math.Sqrt(C.R ^ 2 - y ^ 2)
            a = C.PointToAng(New xPoint(x, y, 0))

            w.Add(Graphic.Set0toPi2(Rotation - a))

            C = New xCircle(0, 0, OutDiameter / 2 - Thickness)
            x = Math.Sqrt(C.R ^ 2 - y ^ 2)
            a = C.PointToAng(New xPoint(x, y, 0))

            w.Add(Graphic.Set0toPi2(Rotation - a))
            Return w
        End Get
    End Property
    ''' <summary>
    ''' Same outer-then-inner angles as StartAng, but on the other side of Rotation (Rotation plus
    ''' the angle).
    ''' </summary>
    Public ReadOnly Property EndAng As ArrayList
        Get
            Dim w As ArrayList = New ArrayList
            Dim a As Double
            Dim C As xCircle = New xCircle(0, 0, OutDiameter / 2)
            Dim x As Double
            Dim y As Double = _Width / 2
            x = Math.Sqrt(C.R ^ 2 - y ^ 2)
            a = C.PointToAng(New xPoint(x, y, 0))

            w.Add(Graphic.Set0toPi2(Rotation + a))

            C = New xCircle(0, 0, OutDiameter / 2 - Thickness)
            x = Math.Sqrt(C.R ^ 2 - y ^ 2)
            a = C.PointToAng(New xPoint(x, y, 0))

            w.Add(Graphic.Set0toPi2(Rotation + a))
            Return w
        End Get
    End Property

    ''' <summary>
    ''' Both points are the same (Rotation, DisWithStart), since the notch is treated as having no
    ''' length along the pipe.
    ''' </summary>
    Public Function GetMaxpAndMinp() As ArrayList
        Dim w As ArrayList = New ArrayList
        Dim maxp As xPipePoint = New xPipePoint(Rotation, DisWithStart)
        Dim minp As xPipePoint = New xPipePoint(Rotation, DisWithStart)
        w.Add(maxp)
        w.Add(minp)
        Return w
    End Function
    'string of:
    Public Shadows Function ToString() As String
        ' Builds the comma-separated string type, Rtoa(Rotation), distance, width and director,
        ' with the numbers rounded to 3 decimals.
        Dim CurAngDG, CurDstToStart As Double
        CurAngDG = Math.Round(Rtoa(Rotation), 3)
        CurDstToStart = Math.Round(DisWithStart, 3)
        Return _Type.ToString & "," & CurAngDG.ToString & "," & CurDstToStart.ToString & "," & _
            Math.Round(_Width, 3).ToString & "," & _Director.ToString
    End Function
    'put to strings
    Public Shadows Function ToStrings() As ArrayList
        Dim w As ArrayList = New ArrayList
        w.Add("START_NOTCH")
        w.Add("SHAPE_TYPE:" & _Type.ToString)
        w.Add("OUTDIAMETER:" & OutDiameter.ToString)
        w.Add("THICKNESS:" & Thickness.ToString)
        w.Add("ROTATION:" & Rotation.ToString)
        w.Add("DISTANCE_FROM_SP:" & DisWithStart.ToString)
        w.Add("WIDTH:" & _Width.ToString)
        w.Add("DIRECTOR:" & _Director.ToString)
        w.Add("NOTE:" & Note)

        w.AddRange(Bevel.ToStrings)

        w.Add("END_NOTCH")
        Return w
    End Function
    'in from strings
    Public Shadows Sub FromStrings(ByVal Strs As ArrayList)
        Dim s As String = ""
        Dim bevelarray As ArrayList = New ArrayList
        For Each str As String In Strs
            Dim ss As String() = Split(str, ":")
            Select Case str
                Case "START_BEVEL"
                    bevelarray = New ArrayList
                    bevelarray.Add(str)
                    s = "BEVEL"

                Case "END_BEVEL"
                    bevelarray.Add(str)
                    s = ""
                    _Bevel.FromStrings(bevelarray)

                Case ""
                Case Else
                    If s = "" Then
                        Select Case ss(0)
                            ' The stored type name is ignored and the type is forced to Notch.
                            Case "SHAPE_TYPE" : _Type = ShapeType.Notch
                            Case "OUTDIAMETER" : If ss.Count > 1 Then OutDiameter = Val(ss(1))
                            Case "THICKNESS" : If ss.Count > 1 Then Thickness = Val(ss(1))
                            Case "ROTATION" : If ss.Count > 1 Then Rotation = Val(ss(1))
                            Case "DISTANCE_FROM_SP" : If ss.Count > 1 Then DisWithStart = Val(ss(1))
                            Case "WIDTH" : If ss.Count > 1 Then Width = Val(ss(1))
                            Case "DIRECTOR"
                                If ss.Count > 1 Then
                                    ' An unrecognised director text keeps the current value.
                                    Select Case ss(1)
                                        Case "ToStart" : Director = DirectorType.ToStart
                                        Case "ToEnd" : Director = DirectorType.ToEnd
                                    End Select
                                End If
                            ' Takes everything after "NOTE:" rather than ss(1), so a note that
                            ' contains colons stays whole.
                            Case "NOTE" : If ss.Count > 1 Then Note = Mid(str, Len("NOTE:") + 1)
                        End Select
                    Else
                        bevelarray.Add(str)
                    End If
            End Select
        Next
    End Sub

    Public Overrides Sub CreateBasePoints()

    End Sub
    Public Overloads Sub CreateBasePointsWithBevel()

    End Sub

    ''' <summary>
    ''' Returns the plain OutPutLines result, so the bevel does not change the output.
    ''' </summary>
    Public Overrides Function OutPutLinesWithBevel() As ArrayList
        Dim Linesarrays As New ArrayList
        Dim w1 As New ArrayList
        Dim Bevelarray As New ArrayList
        Linesarrays = OutPutLines()
        Return Linesarrays
    End Function

    ''' <summary>
    ''' Returns two lists, outer wall then inner wall, each holding a (min, max) pair of pipe points
    ''' at Rotation minus and plus the half-width angle on that circle.
    ''' </summary>
    Public Overrides Function OutPutLines() As ArrayList

        Dim w As New ArrayList
        Dim w1, w2 As New ArrayList
        Dim R1, R2 As Double
        R2 = OutDiameter / 2
        R1 = R2 - Thickness
        Dim CircleMain As New xCircle(0, 0, R2)
        Dim StartAng As Double
        Dim Circle As New xCircle(0, 0, R1)
        Dim minp, maxp As xPipePoint
        Dim hw As Double = Width / 2
        ' A width equal to OD - 2T, which the setter allows, fails this strict test; a message box
        ' is then shown and both lists come back empty.
        If Width < OutDiameter - Thickness * 2 Then
            Dim HalfX As Double
            HalfX = Math.Sqrt(R2 * R2 - hw * hw)
            StartAng = CircleMain.PointToAng(New xPoint(HalfX, hw, 0))
            Dim a1, a2 As Double
            a1 = Rotation - StartAng : a2 = Rotation + StartAng
            minp = New xPipePoint(a1, DisWithStart)
            w1.Add(minp)
            maxp = New xPipePoint(a2, DisWithStart)
            w1.Add(maxp)
            ' Example: inner radius R1 = 57.15 - 5 = 52.15, so HalfX = sqrt(2719.62 - 25), about
            ' 51.91.
            HalfX = Math.Sqrt(R1 * R1 - hw * hw)
            StartAng = Circle.PointToAng(New xPoint(HalfX, hw, 0))
            a1 = Rotation - StartAng : a2 = Rotation + StartAng
            minp = New xPipePoint(a1, DisWithStart)
            w2.Add(minp)
            maxp = New xPipePoint(a2, DisWithStart)
            w2.Add(maxp)
        Else : MsgBox("割缝太宽，线型不能生成。", MsgBoxStyle.OkOnly, "割缝太宽")
        End If
        w.Add(w1)
        w.Add(w2)
        Return w
    End Function
End Class
