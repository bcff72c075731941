' Models a circular arc on top of the inherited circle (centre Cp, radius R), running
' counterclockwise from start angle Sang to end angle Eang, both in radians. Most queries first
' call SetAngale, which folds both angles into the range 0 to 2π in place, and then measure the
' sweep with GetAllAngle. Intersections reuse the circle's results and keep only points inside
' that sweep. Nearest-point, distance, bounding-box, area and sampling methods rely on the _Sp/_Ep
' endpoint cache, which only GetStartPoint and GetEndPoint refresh.
Imports VectorDraw.Geometry
Imports VectorDraw.Generics
Imports VectorDraw.Render

Public Class xArc
    Inherits xCircle

    ''' <summary>
    ''' Radians, stored as given; values outside 0 to 2π stay until a method calls SetAngale.
    ''' </summary>
    Private _Sang, _Eang As Double ''开始角度和终止角度
    ''' <summary>
    ''' Cached endpoint positions; GetStartPoint and GetEndPoint overwrite them, so methods that
    ''' read them call those first.
    ''' </summary>
    Private _Sp, _Ep As xPoint ''起点和终点

    ''' <summary>
    ''' The angles are not normalized here, so a negative or large Sang_ or Eang_ is kept until the
    ''' first query.
    ''' </summary>
    Public Sub New(Optional ByVal Cp_X As Double = 0, Optional ByVal Cp_Y As Double = 0, Optional ByVal R_ As Double = 0, Optional ByVal Sang_ As Double = 0, Optional ByVal Eang_ As Double = 0)
        MyBase.New(Cp_X, Cp_Y, R_)
        Me.ShapeType = "Arc"
        Sang = Sang_ : Eang = Eang_
    End Sub
    Public Property Sang() As Double
        Get
            Return _Sang
        End Get
        Set(ByVal value As Double)
            _Sang = value
        End Set
    End Property
    Public Property Eang() As Double
        Get
            Return _Eang
        End Get
        Set(ByVal value As Double)
            _Eang = value
        End Set
    End Property
    ''' <summary>
    ''' Normalizes the stored angles as a side effect, then places the point at angle Sang and
    ''' radius R from the centre.
    ''' </summary>
    Public Function GetStartPoint() As xPoint
        SetAngale()
        _Sp = Cp.Polar(Sang, R)
        Return _Sp
    End Function
    Public Function GetEndPoint() As xPoint
        SetAngale()
        _Ep = Cp.Polar(Eang, R)
        Return _Ep
    End Function
    ''' <summary>
    ''' Adds or subtracts whole turns of 2π until each angle lies in 0 to 2π, writing the result
    ''' back through the properties; a value exactly 2π is left as is.
    ''' </summary>
    Private Sub SetAngale()
        Do While Sang > 6.283185307179586
            Sang = Sang - 6.283185307179586
        Loop
        Do While Sang < 0
            Sang = Sang + 6.283185307179586
        Loop
        Do While Eang > 6.283185307179586
            Eang = Eang - 6.283185307179586
        Loop
        Do While Eang < 0
            Eang = Eang + 6.283185307179586
        Loop

    End Sub
    ''' <summary>
    ''' 得到所有角度
    ''' </summary>
    Public Function GetAllAngle() As Double
        ' Counterclockwise sweep from Sang to Eang, folded into 0 to 2π. For Sang 4.712 and Eang
        ' 1.571 the difference is -3.142, and adding 2π gives 3.142. Equal angles give 0, not a
        ' full circle.
        SetAngale()
        Dim Dtemp As Double
        Dtemp = Eang - Sang
        Do While Dtemp > 6.283185307179586
            Dtemp = Dtemp - 6.283185307179586
        Loop
        Do While Dtemp < 0
            Dtemp = Dtemp + 6.283185307179586
        Loop
        Return Dtemp
    End Function
    ''' <summary>
    ''' Keeps only the base circle's line crossings that lie on the arc: a point survives when its
    ''' angle, measured counterclockwise from Sang, does not exceed the sweep.
    ''' </summary>
    Public Function IntersAline(ByVal Aline As xLine) As ArrayList
        Dim i As Long
        Dim Ap As xPoint
        Dim Dtemp As Double
        Dim ar As New ArrayList()
        ar = MyBase.IntersAline(Aline)
        If ar.Count > 0 Then
            ' Runs backwards so that RemoveAt does not shift the indices still to be visited.
            For i = ar.Count - 1 To 0 Step -1
                Ap = ar(i)
                Dtemp = Cp.GetAngle(Ap)
                If Graphic.SetAngtoPi2(Dtemp - Sang) > GetAllAngle() Then
                    ar.RemoveAt(i) '去掉不合适的点
                End If
            Next
        End If
        Return ar
    End Function
    ''' <summary>
    ''' Same filtering as IntersAline, applied to the circle-circle crossings.
    ''' </summary>
    Public Function IntersAcircle(ByVal Acircle As xCircle) As ArrayList
        Dim i As Long
        Dim Ap As xPoint
        Dim Dtemp As Double
        Dim ar As New ArrayList()
        ar = MyBase.IntersAcircle(Acircle)
        If ar.Count > 0 Then
            For i = ar.Count - 1 To 0 Step -1
                Ap = ar(i)
                Dtemp = Cp.GetAngle(Ap)
                If Graphic.SetAngtoPi2(Dtemp - Sang) > GetAllAngle() Then
                    ar.RemoveAt(i) '去掉不合适的点
                End If
            Next
        End If
        Return ar
    End Function
    ''' <summary>
    ''' Fits the arc through three points so that it passes through Mp. The closed list Sp, Mp, Ep,
    ''' Sp gives the turning direction. When the turn is clockwise, the two end angles are swapped,
    ''' so the arc still runs counterclockwise from Sang to Eang.
    ''' </summary>
    Public Sub PpptoArc(ByVal Sp As xPoint, ByVal Mp As xPoint, ByVal Ep As xPoint)
        Dim aList As New ArrayList()
        aList.Add(Sp)
        aList.Add(Mp)
        aList.Add(Ep)
        aList.Add(Sp)
        If Graphic.Isconterclockwise(aList) Then
            Cp = Graphic.PpptoCenter(Sp, Mp, Ep)
            Dim Adistance, Bdistance, Cdistance As Double
            Adistance = Cp.Distance(Sp)
            Bdistance = Cp.Distance(Ep)
            Cdistance = Cp.Distance(Mp)
            ' The radius is the mean of the three centre distances, which evens out rounding in
            ' the computed centre.
            R = (Adistance + Bdistance + Cdistance) / 3
            Sang = Cp.GetAngle(Sp)
            Eang = Cp.GetAngle(Ep)
        Else
            Cp = Graphic.PpptoCenter(Sp, Mp, Ep)
            Dim Adistance, Bdistance, Cdistance As Double
            Adistance = Cp.Distance(Sp)
            Bdistance = Cp.Distance(Ep)
            Cdistance = Cp.Distance(Mp)
            R = (Adistance + Bdistance + Cdistance) / 3
            Eang = Cp.GetAngle(Sp)
            Sang = Cp.GetAngle(Ep)
        End If
        ' Normalizes the new angles and refreshes the cached endpoints.
        GetStartPoint()
        GetEndPoint()

    End Sub
    ''' <summary>
    ''' Bounding box of the arc: the start point, the end point, and each axis extreme of the circle
    ''' that the arc passes going counterclockwise from the start's quadrant to the end's. For
    ''' example, a start in the first quadrant and an end in the third add the top (Cp.Y + R) and
    ''' the left (Cp.X - R) points.
    ''' </summary>
    Public Sub GetMaxpAndMinp(ByRef Maxp As FreePIPE.xPoint, ByRef Minp As FreePIPE.xPoint)
        Dim Sp As New xPoint(0, 0, 0) '起点
        Dim Ep As New xPoint(0, 0, 0)
        Dim ar As New ArrayList()
        Sp = GetStartPoint()
        Ep = GetEndPoint()
        Dim AGAP(0) As xPoint

        AGAP(0) = New xPoint(Sp)
        Dim AllAng As Double = GetAllAngle()
        ' Both angles are converted and then compared against 90, 180, 270 and 360; the small
        ' negative tolerance lets an angle that rounds just below zero count as the first
        ' quadrant.
        Dim StAng As Double = General.Rtoa(Graphic.Set0toPi2(Sang))
        Dim EcAng As Double = General.Rtoa(Graphic.Set0toPi2(Eang))
        ''判断起点所在象限,和没有旋转多少
        If StAng >= -0.00001 And StAng < 90 Then
            ''起点在第一象限
            If EcAng >= -0.00001 And EcAng < 90 Then
                ''终点在第一象限
                If Eang < Sang Then
                    ''弧中旋转了一圈
                    ReDim Preserve AGAP(5)
                    ' Start and end share a quadrant, but the end lies behind the start, so the
                    ' arc goes almost all the way round and reaches all four extremes.
                    AGAP(1) = New xPoint(Cp.X, Cp.Y + R)
                    AGAP(2) = New xPoint(Cp.X - R, Cp.Y)
                    AGAP(3) = New xPoint(Cp.X, Cp.Y - R)
                    AGAP(4) = New xPoint(Cp.X + R, Cp.Y)
                    AGAP(5) = New xPoint(Ep.X, Ep.Y)
                Else
                    ReDim Preserve AGAP(1)
                    AGAP(1) = New xPoint(Ep)
                End If
            ElseIf EcAng >= 90 And EcAng < 180 Then
                ''终点在第二象限
                ReDim Preserve AGAP(2)
                AGAP(1) = New xPoint(Cp.X, Cp.Y + R)
                AGAP(2) = New xPoint(Ep)
            ElseIf EcAng >= 180 And EcAng < 270 Then
                ''终点在第三象限
                ReDim Preserve AGAP(3)
                AGAP(1) = New xPoint(Cp.X, Cp.Y + R)
                AGAP(2) = New xPoint(Cp.X - R, Cp.Y)
                AGAP(3) = New xPoint(Ep)
            ElseIf EcAng >= 270 And EcAng < 360 Then
                ''终点在第四象限
                ReDim Preserve AGAP(4)
                AGAP(1) = New xPoint(Cp.X, Cp.Y + R)
                AGAP(2) = New xPoint(Cp.X - R, Cp.Y)
                AGAP(3) = New xPoint(Cp.X, Cp.Y - R)
                AGAP(4) = New xPoint(Ep)
            End If
        ElseIf StAng >= 90 And StAng < 180 Then
            ''起点在第二象限
            If EcAng >= -0.00001 And EcAng < 90 Then
                ''终点在第一象限
                ReDim Preserve AGAP(4)
                AGAP(1) = New xPoint(Cp.X - R, Cp.Y)
                AGAP(2) = New xPoint(Cp.X, Cp.Y - R)
                AGAP(3) = New xPoint(Cp.X + R, Cp.Y)
                AGAP(4) = New xPoint(Ep)
            ElseIf EcAng >= 90 And EcAng < 180 Then
                ''终点在第二象限
                If Eang > Sang Then
                    ReDim Preserve AGAP(1)
                    AGAP(1) = New xPoint(Ep)
                Else
                    ''弧中旋转了一圈
                    ReDim Preserve AGAP(5)
                    AGAP(1) = New xPoint(Cp.X - R, Cp.Y)
                    AGAP(2) = New xPoint(Cp.X, Cp.Y - R)
                    AGAP(3) = New xPoint(Cp.X + R, Cp.Y)
                    AGAP(4) = New xPoint(Cp.X, Cp.Y + R)
                    AGAP(5) = New xPoint(Ep)
                End If
            ElseIf EcAng >= 180 And EcAng < 270 Then
                ''终点在第三象限
                ReDim Preserve AGAP(2)
                AGAP(1) = New xPoint(Cp.X - R, Cp.Y)
                AGAP(2) = New xPoint(Ep)
            ElseIf EcAng >= 270 And EcAng < 360 Then
                ''终点在第四象限
                ReDim Preserve AGAP(3)
                AGAP(1) = New xPoint(Cp.X - R, Cp.Y)
                AGAP(2) = New xPoint(Cp.X, Cp.Y - R)
                AGAP(3) = New xPoint(Ep)
            End If
        ElseIf StAng >= 180 And StAng < 270 Then
            ''起点在第三象限
            If EcAng >= -0.00001 And EcAng < 90 Then
                ''终点在第一象限
                ReDim Preserve AGAP(3)
                AGAP(1) = New xPoint(Cp.X, Cp.Y - R)
                AGAP(2) = New xPoint(Cp.X + R, Cp.Y)
                AGAP(3) = New xPoint(Ep)
            ElseIf EcAng >= 90 And EcAng < 180 Then
                ''终点在第二象限
                ReDim Preserve AGAP(4)
                AGAP(1) = New xPoint(Cp.X, Cp.Y - R)
                AGAP(2) = New xPoint(Cp.X + R, Cp.Y)
                AGAP(3) = New xPoint(Cp.X, Cp.Y + R)
                AGAP(4) = New xPoint(Ep)
            ElseIf EcAng >= 180 And EcAng < 270 Then
                ''终点在第三象限
                If Eang > Sang Then
                    ReDim Preserve AGAP(1)
                    AGAP(1) = New xPoint(Ep)
                Else
                    ''弧中旋转了一圈
                    ReDim Preserve AGAP(5)
                    AGAP(1) = New xPoint(Cp.X, Cp.Y - R)
                    AGAP(2) = New xPoint(Cp.X + R, Cp.Y)
                    AGAP(3) = New xPoint(Cp.X, Cp.Y + R)
                    AGAP(4) = New xPoint(Cp.X - R, Cp.Y)
                    AGAP(5) = New xPoint(Ep)
                End If
            ElseIf EcAng >= 270 And EcAng < 360 Then
                ''终点在第四象限
                ReDim Preserve AGAP(2)
                AGAP(1) = New xPoint(Cp.X, Cp.Y - R)
                AGAP(2) = New xPoint(Ep)
            End If
        ElseIf StAng >= 270 And StAng < 360 Then
            ''起点在第四象限
            If EcAng >= 0 And EcAng < 90 Then
                ''终点在第一象限
                ReDim Preserve AGAP(2)
                AGAP(1) = New xPoint(Cp.X + R, Cp.Y)
                AGAP(2) = New xPoint(Ep)
            ElseIf EcAng >= 90 And EcAng < 180 Then
                ''终点在第二象限
                ReDim Preserve AGAP(3)
                AGAP(1) = New xPoint(Cp.X + R, Cp.Y)
                AGAP(2) = New xPoint(Cp.X, Cp.Y + R)
                AGAP(3) = New xPoint(Ep)
            ElseIf EcAng >= 180 And EcAng < 270 Then
                ''终点在第三象限
                ReDim Preserve AGAP(4)
                AGAP(1) = New xPoint(Cp.X + R, Cp.Y)
                AGAP(2) = New xPoint(Cp.X, Cp.Y + R)
                AGAP(3) = New xPoint(Cp.X - R, Cp.Y)
                AGAP(4) = New xPoint(Ep)
            ElseIf EcAng >= 270 And EcAng < 360 Then
                ''终点在第四象限
                If Eang > Sang Then
                    ReDim Preserve AGAP(1)
                    AGAP(1) = New xPoint(Ep)
                Else
                    ''弧中旋转了一圈
                    ReDim Preserve AGAP(5)
                    AGAP(1) = New xPoint(Cp.X + R, Cp.Y)
                    AGAP(2) = New xPoint(Cp.X, Cp.Y + R)
                    AGAP(3) = New xPoint(Cp.X - R, Cp.Y)
                    AGAP(4) = New xPoint(Cp.X, Cp.Y - R)
                    AGAP(5) = New xPoint(Ep)
                End If
            End If
        End If
        '求最大坐标和最小坐标
        Minp = New xPoint(AGAP(0))
        Maxp = New xPoint(Minp)
        ' More than one collected point means a quadrant case matched; only those points bound the
        ' arc.
        If AGAP.Count > 1 Then '判断是否只有起点
            For i As Long = 1 To UBound(AGAP)
                Minp.X = Math.Min(Minp.X, AGAP(i).X)
                Minp.Y = Math.Min(Minp.Y, AGAP(i).Y)
                Maxp.X = Math.Max(Maxp.X, AGAP(i).X)
                Maxp.Y = Math.Max(Maxp.Y, AGAP(i).Y)
            Next
        Else
            ''只有起点时，表示旋转了360度
            ar = GetMZX(0.25)
            For i As Long = 0 To ar.Count - 1
                Sp = ar(i)
                Minp.X = Math.Min(Minp.X, Sp.X)
                Minp.Y = Math.Min(Minp.Y, Sp.Y)
                Maxp.X = Math.Max(Maxp.X, Sp.X)
                Maxp.Y = Math.Max(Maxp.Y, Sp.Y)
            Next
        End If

    End Sub
    ''' <summary>
    ''' Nearest point on the arc to Ap. When Ap's angle lies strictly inside the sweep, it is
    ''' projected radially onto the circle. Otherwise the nearer endpoint is returned, and a tie
    ''' goes to the start.
    ''' </summary>
    Public Function GetPtoMePer(ByVal Ap As FreePIPE.xPoint) As FreePIPE.xPoint
        Dim Adis As Double = Cp.Distance(Ap)
        Dim Aang As Double = Cp.GetAngle(Ap)
        Dim AllAng As Double = GetAllAngle()
        Dim TempAng As Double = Aang - Sang
        Do While TempAng > 6.283185307179586
            TempAng = TempAng - 6.283185307179586
        Loop
        Do While TempAng < 0
            TempAng = TempAng + 6.283185307179586
        Loop
        If AllAng > TempAng Then
            ''找到个可用的点
            Return Cp.Polar(Aang, R)
        Else
            GetStartPoint()
            GetEndPoint()
            ' These distances read the cache refreshed by the two calls just above.
            Dim Dis1 As Double = _Sp.Distance(Ap)
            Dim Dis2 As Double = _Ep.Distance(Ap)
            If Dis1 > Dis2 Then
                Return New xPoint(_Ep)
            Else
                Return New xPoint(_Sp)
            End If
        End If
    End Function
    ''' <summary>
    ''' Distance from Ap to the arc. Inside the sweep it is the radial gap: R 5 with Ap 8 from the
    ''' centre gives 3. Outside the sweep it is the distance to the nearer endpoint.
    ''' </summary>
    Public Function GetPtoMeDis(ByVal Ap As FreePIPE.xPoint) As Double
        Dim Adis As Double = Cp.Distance(Ap)
        Dim Aang As Double = Cp.GetAngle(Ap)
        Dim AllAng As Double = GetAllAngle()
        Dim TempAng As Double = Aang - Sang
        Do While TempAng > 6.283185307179586
            TempAng = TempAng - 6.283185307179586
        Loop
        Do While TempAng < 0
            TempAng = TempAng + 6.283185307179586
        Loop
        If AllAng >= TempAng Then
            ''找到个可用的点
            Return Math.Abs(R - Adis) '到圆的距离

        Else
            GetStartPoint()
            GetEndPoint()
            Dim Dis1 As Double = _Sp.Distance(Ap)
            Dim Dis2 As Double = _Ep.Distance(Ap)
            Return Math.Min(Dis1, Dis2)
        End If
    End Function
    Public Function GetBulge() As Double
        ' A quarter of the sweep's tangent; a half circle (sweep π) gives tan(π/4) = 1.
        Return Math.Tan(GetAllAngle() / 4)
    End Function
    Public Function Length() As Double
        ' Sweep times radius; R 2 with a sweep of π/2 gives 3.1416.
        Return GetAllAngle() * R
    End Function
    Public Function GetArea() As Double
        Dim MidAp As xPoint
        GetStartPoint()
        GetEndPoint()
        ' Despite its name, Bulge holds the chord length between the cached endpoints.
        Dim Bulge As Double = _Sp.Distance(_Ep)
        ' Stepping half the chord from the start toward the end gives the chord midpoint.
        MidAp = _Sp.Polar(_Sp.GetAngle(_Ep), Bulge / 2)
        ' Segment area is the sector R²θ/2 minus the triangle of chord times
        ' centre-to-chord-midpoint over 2, or plus it when θ exceeds π, where the centre lies
        ' inside the segment. For R = 1 and θ = π/2: 0.785 - 1.414 × 0.707 / 2 = 0.285.
        If GetAllAngle() > Math.PI Then Return R ^ 2 * GetAllAngle / 2 + Bulge * Cp.Distance(MidAp) / 2
        Return R ^ 2 * GetAllAngle / 2 - Bulge * Cp.Distance(MidAp) / 2

    End Function
    ''' <summary>
    ''' Builds the polyline from this arc through xPolyline.AddArctoNow and keeps the arc's layer.
    ''' </summary>
    Public Function ToPolyline() As xPolyline
        Dim pl As New xPolyline()
        pl.AddArctoNow(Me)
        pl.Layer = Me.Layer
        Return pl
    End Function
    ''' <summary>
    ''' 得到密珠栅
    ''' </summary>
    ''' <param name="Finess">密度 </param>
    Public Function GetMZX(Optional ByVal Finess As Double = 0.5) As ArrayList
        ' Sampled points from Sang to Eang inclusive, spaced so that the gap between each chord
        ' and the arc stays near Finess.
        Dim Ap As xPoint
        Dim ar As New ArrayList
        Try
            ' Half the angle of a chord whose gap from the arc equals Finess: for R 10 and Finess
            ' 0.5 this is acos(0.95) = 0.3176.
            Dim Bulge As Double = Math.Acos((R - Finess) / R)
            Dim AllAng As Double = GetAllAngle()
            ' The segment count is the sweep over twice that angle, truncated. A sweep of π gives
            ' 4.946, so 4 segments. It is then clamped to 3 through 75.
            Dim Num As Long = Int(AllAng / (Bulge * 2))
            If Num < 3 Then Num = 3
            If Num > 75 Then Num = 75
            Dim Ang1 As Long = Num
            Bulge = AllAng / Num
            ' The loop runs Num + 1 times, so the last point lands on Eang; with 4 segments over π
            ' the points lie π/4 apart.
            For i As Long = 0 To Ang1
                ar.Add(Cp.Polar(Sang + i * Bulge, R))
            Next
        Catch ex As Exception
            ' A failure is shown to the user, and whatever points were already added are returned.
            MsgBox(ex.Message)
        End Try
        Return ar
    End Function

    ''' <summary>
    ''' Draws through late-bound calls on DrawBox, so a missing CreateArc or SetString member fails
    ''' only at run time and lands in the Catch.
    ''' </summary>
    Public Function DrawMe(ByRef DrawBox As Object) As Long
        Try
            ' The handle returned by CreateArc is kept in the inherited ID, and the next line tags
            ' that same object with the layer.
            ID = DrawBox.CreateArc(Cp.X, Cp.Y, R, Sang, Eang)
            DrawBox.SetString(ID, -310, Layer)
            Return ID
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

End Class
