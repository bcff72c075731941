' Models a straight segment between a start point and an end point on top of xShape, and derives
' all of its geometry from those two xPoint objects: slope and intercept, length, angle, midpoint,
' bounding corners, foot of a perpendicular and distance to a point. Move, Rotation and SetMir
' hand the work to the matching xPoint methods on both endpoints. Offset, ContinuationFromAp and
' ToPolyline build new objects and carry the layer across. GetPtoMeDis relies on GetPtoMePer,
' which in turn builds a helper line and intersects it through Graphic.Inters. The drawing methods
' either call a late-bound drawing object or add a VectorDraw vdLine to the active layout or to a
' block, and store the new handle in ID.
Imports vdControls

''' <summary>
''' 直线
''' </summary>
Public Class xLine
    Inherits xShape
#Region " 直线变量 "
    Private _Sp As xPoint '起点
    Private _Ep As xPoint '终点
#End Region
#Region " 初始化 "
    ''' <summary>
    ''' 初始化
    ''' </summary>
    ''' <param name="Sp_X">起点X坐标</param>
    ''' <param name="Sp_Y">起点Y坐标</param>
    ''' <param name="Ep_X">终点X坐标</param>
    ''' <param name="Ep_Y">终点Y坐标</param>
    Public Sub New(Optional ByVal Sp_X As Double = 0, Optional ByVal Sp_Y As Double = 0, Optional ByVal Ep_X As Double = 0, Optional ByVal Ep_Y As Double = 0)
        ' Both constructors pass the same fixed values to xShape, so every line starts with the
        ' same base settings.
        MyBase.New(1000000, "0", "Line", "")
        ' Called with no arguments, this gives a line whose two ends are both at the origin, and
        ' GetAB and GetAngle need distinct endpoints to give a usable result.
        Me.Sp = New xPoint(Sp_X, Sp_Y)
        Me.Ep = New xPoint(Ep_X, Ep_Y)
    End Sub
    ''' <summary>
    ''' 初始化
    ''' </summary>
    ''' <param name="Sp_">起点</param>
    ''' <param name="Ep_">终点</param>
    Public Sub New(ByVal Sp_ As xPoint, ByVal Ep_ As xPoint)
        MyBase.New(1000000, "0", "Line", "")
        ' New xPoint objects are built from the arguments here, whereas the Sp and Ep setters
        ' store whatever reference they are given.
        _Sp = New xPoint(Sp_)
        _Ep = New xPoint(Ep_)
    End Sub
#End Region
#Region " 定义属性 "
    ''' <summary>
    ''' 起点
    ''' </summary>
    Public Property Sp() As xPoint
        Get
            Return _Sp
        End Get
        Set(ByVal value As xPoint)
            ' Move, Rotation and SetMir call methods on the stored endpoint objects themselves, so
            ' a point assigned through this setter is the object they act on.
            _Sp = value
        End Set
    End Property
    ''' <summary>
    ''' 终点
    ''' </summary>
    Public Property Ep() As xPoint
        Get
            Return _Ep
        End Get
        Set(ByVal value As xPoint)
            _Ep = value
        End Set
    End Property
#End Region
#Region " 绘图 "
    ''' <summary>
    ''' 绘图(二次开发用)
    ''' </summary>
    Public Overloads Function DrawMe(ByRef DrawBox As Object) As Long
        Try
            ' DrawBox is late-bound and must expose CreateLine and SetString; on any failure a
            ' message box is shown and the function returns 0, because DrawMe is never assigned.
            ID = DrawBox.CreateLine(Sp.X, Sp.Y, Ep.X, Ep.Y)
            DrawBox.SetString(Me.ID, -310, Me.Layer)
            DrawMe = ID
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
#End Region
#Region " 求ab函数 "
    ''' <summary>
    ''' 两点确定的直线的ab
    ''' </summary>
    ''' <param name="Anum">a</param>
    ''' <param name="Bnum">b</param>
    ''' <remarks>y=ax+b</remarks>
    Public Sub GetAB(ByRef Anum As Double, ByRef Bnum As Double)
        ' This is the slope of y=ax+b; for example Sp (0,1) and Ep (2,5) give a=(1-5)/(0-2)=2 and
        ' b=1-2*0=1. For a vertical line the Double division by zero yields Infinity or NaN rather
        ' than an exception.
        Anum = (Sp.Y - Ep.Y) / (Sp.X - Ep.X)
        Bnum = Sp.Y - Anum * Sp.X
    End Sub
#End Region
#Region " 求长度 "
    ''' <summary>
    ''' 求直线的长度
    ''' </summary>
    ''' <returns>长度</returns>
    Public Function Length() As Double
        Length = Sp.Distance(Ep)
    End Function
#End Region
#Region " 求角度 "
    ''' <summary>
    ''' 求直线角度
    ''' </summary>
    ''' <returns>角度(0-2PI)</returns>
    Public Function GetAngle() As Double
        ' The angle is taken from Sp toward Ep, and ContinuationFromAp and Offset use this
        ' direction to place their new points.
        GetAngle = Sp.GetAngle(Ep)
    End Function
#End Region
#Region " 求中点 "
    ''' <summary>
    ''' 求中点
    ''' </summary>
    Public Function GetMidPoint() As xPoint
        ' For example, (0,0) and (4,2) give (2,1).
        GetMidPoint = New xPoint((Sp.X + Ep.X) / 2, (Sp.Y + Ep.Y) / 2)
    End Function
#End Region
#Region " 移动 "
    ''' <summary>
    ''' 移动
    ''' </summary>
    ''' <param name="Spoint">原坐标点</param>
    ''' <param name="Epoint">目标坐标点</param>
    Public Overloads Sub Move(ByRef Spoint As xPoint, ByRef Epoint As xPoint)
        Try
            ' Both endpoints get the same Spoint-to-Epoint shift, so the line keeps its length and
            ' direction; any exception is discarded, and one raised by the second call leaves Sp
            ' already moved.
            Sp.Move(Spoint, Epoint)
            Ep.Move(Spoint, Epoint)
        Catch ex As Exception

        End Try
    End Sub
#End Region
#Region " 旋转 "
    ''' <summary>
    ''' 旋转
    ''' </summary>
    ''' <param name="Bp">旋转中心</param>
    ''' <param name="Ang">旋转角度(弧度)</param>
    Public Overloads Sub Rotation(ByRef Bp As xPoint, ByVal Ang As Double)
        Try
            ' Turning both ends about the same centre by the same angle keeps the length.
            Sp.Rotation(Bp, Ang)
            Ep.Rotation(Bp, Ang)
        Catch ex As Exception

        End Try
    End Sub
#End Region
#Region " 对称 "
    ''' <summary>
    ''' 对称
    ''' </summary>
    ''' <param name="Bp">基点</param>
    Public Overloads Sub SetMir(ByRef Bp As xPoint)
        Try
            Sp.SetMir(Bp)
            Ep.SetMir(Bp)
        Catch ex As Exception

        End Try
    End Sub
#End Region
#Region " 转换成多段线 "
    ''' <summary>
    ''' 转换成多段线
    ''' </summary>
    Public Function ToPolyline() As xPolyline
        Dim Cp As xPolyline = New xPolyline()
        Dim Np As ArrayList = New ArrayList()
        Dim Dw As ArrayList = New ArrayList()
        Try
            ' Np holds the endpoint objects themselves and Dw holds a single 0; if any step
            ' throws, the empty xPolyline from the declaration is returned.
            Np.Add(Sp)
            Np.Add(Ep)
            Dw.Add(0)
            Cp = New xPolyline(Np, Dw, 0, False)
            Cp.Layer = Layer
            Cp.Note = Note
            Cp.Attribute = Attribute
        Catch ex As Exception

        End Try
        Return Cp
    End Function
#End Region
#Region " 求交点 "
    ''' <summary>
    ''' 求和直线的交点
    ''' </summary>
    ''' <param name="Inline">直线</param>
    ''' <param name="B">是否判断在直线上(True判断)</param>
    Public Function GetIntersPoint(ByVal Inline As xLine, Optional ByVal B As Boolean = True) As xPoint
        GetIntersPoint = New xPoint(0, 0)
        ' The value from the line above is overwritten at once. B is passed straight through, and
        ' GetPtoMePer passes False to work with the unbounded lines; the result is wrapped in a
        ' new xPoint.
        GetIntersPoint = Graphic.Inters(Me.Sp, Me.Ep, Inline.Sp, Inline.Ep, B)
        Return New xPoint(GetIntersPoint)
    End Function
#End Region
#Region " 求直线与点的距离 "
    ''' <summary>
    ''' 求直线与点的距离(不是垂直垂足距离)
    ''' </summary>
    ''' <param name="Ap">点</param>
    Public Function GetPtoMeDis(ByVal Ap As xPoint) As Double
        Dim Pp As xPoint = New xPoint(0, 0)
        Dim Ds, D1, D2 As Double
        ' GetPtoMePer already clamps the foot to the nearer endpoint when it falls outside the
        ' bounding box. For Sp (0,0), Ep (10,0) and Ap (5,3), the foot is (5,0), both distances
        ' are 5<=10 and the result is 3. For Ap (15,3), the foot becomes Ep and the result is the
        ' endpoint distance, sqrt(34).
        Pp = GetPtoMePer(Ap)
        Ds = Length()
        D1 = Pp.Distance(Sp)
        D2 = Pp.Distance(Ep)
        If (D1 <= Ds And D2 <= Ds) Then
            GetPtoMeDis = Pp.Distance(Ap)
        Else
            D1 = Ap.Distance(Sp)
            D2 = Ap.Distance(Ep)
            If D1 > D2 Then
                GetPtoMeDis = D2
            Else
                GetPtoMeDis = D1
            End If
            D1 = Ap.Distance(Sp)
            D2 = Ap.Distance(Ep)
            If D1 < GetPtoMeDis Then GetPtoMeDis = D1
            If D2 < GetPtoMeDis Then GetPtoMeDis = D2
        End If
    End Function
#End Region
#Region " 求点到此直线的垂足 "
    ''' <summary>
    ''' 求点到此直线的垂足
    ''' </summary>
    ''' <param name="Ap">点</param>
    Public Function GetPtoMePer(ByVal Ap As xPoint) As xPoint
        GetPtoMePer = New xPoint(0, 0)
        ' The helper line starts at Ap and runs at right angles to this line. Its length of 10
        ' only has to be nonzero, because the intersection is computed on unbounded lines.
        Dim pline = New xLine(0, 0, 0, 0)
        pline.Sp = New xPoint(Ap.X, Ap.Y)
        Try
            pline.Ep = Ap.Polar(Me.GetAngle + Math.PI / 2, 10)
        Catch ex As Exception
            ' If Polar fails, the error is cleared, and the Finally block still intersects using
            ' the helper line's default end at the origin.
            Err.Clear()
        Finally
            GetPtoMePer = Me.GetIntersPoint(pline, False)
            ' The foot is kept only if it lies inside the axis-aligned box of the two endpoints;
            ' otherwise it is replaced by the nearer endpoint. For example, on (0,0)-(10,0) with
            ' Ap (-4,2), the foot (-4,0) has X<0, so Sp is returned.
            If (GetPtoMePer.X >= Math.Min(Sp.X, Ep.X) And GetPtoMePer.X <= Math.Max(Sp.X, Ep.X) _
            And GetPtoMePer.Y >= Math.Min(Sp.Y, Ep.Y) And GetPtoMePer.Y <= Math.Max(Sp.Y, Ep.Y)) Then
            Else
                If Sp.Distance(GetPtoMePer) < Ep.Distance(GetPtoMePer) Then
                    GetPtoMePer = New xPoint(Sp)
                Else
                    GetPtoMePer = New xPoint(Ep)
                End If
            End If
        End Try

    End Function
#End Region
#Region " 过一点延长或者缩短一段 "
    ''' <summary>
    ''' 过起终点延长或者缩短一段
    ''' </summary>
    ''' <param name="InLoc">基点位置:起点S/终点E</param>
    ''' <param name="Dis">延长或者缩短距离</param>
    Public Function ContinuationFromAp(Optional ByVal InLoc As String = "S", Optional ByVal Dis As Double = 0) As xLine
        ' "S" is matched case-insensitively, and any other text means the end point. A positive
        ' Dis lengthens the line and a negative one shortens it: Sp moves backward along the angle
        ' and Ep moves forward. For example, (0,0)-(10,0) with "S" and 2 gives (-2,0)-(10,0). Only
        ' Layer is copied, not Note or Attribute.
        If UCase(InLoc) = "S" Then
            ContinuationFromAp = New xLine(0, 0, 0, 0)
            ContinuationFromAp.Sp = New xPoint(Sp.Polar(GetAngle, Dis * -1))
            ContinuationFromAp.Ep = New xPoint(Ep)
            ContinuationFromAp.Layer = Layer
        Else
            ContinuationFromAp = New xLine(0, 0, 0, 0)
            ContinuationFromAp.Sp = New xPoint(Sp)
            ContinuationFromAp.Ep = New xPoint(Ep.Polar(GetAngle, Dis))
            ContinuationFromAp.Layer = Layer
        End If

    End Function
#End Region
#Region " 偏移 "
    ''' <summary>
    ''' 偏移一段直线
    ''' </summary>
    ''' <param name="Dis">距离</param>
    Public Function Offset(Optional ByVal Dis As Double = 0) As xLine
        Dim Ang As Double = 0
        ' The copy is built from coordinates, so shifting its points leaves this line's endpoints
        ' unchanged.
        Offset = New xLine(Sp.X, Sp.Y, Ep.X, Ep.Y)
        Ang = Me.GetAngle
        ' The shift is at right angles to the line, rotated a quarter turn back from its
        ' direction; for (0,0)-(10,0) the angle used is -PI/2.
        Ang -= Math.PI / 2
        Offset.Sp = Offset.Sp.Polar(Ang, Dis)
        Offset.Ep = Offset.Ep.Polar(Ang, Dis)
        Offset.Layer = Layer
    End Function
#End Region
#Region " 求最大点和最小点 "
    ''' <summary>
    ''' 求最大点和最小点
    ''' </summary>
    ''' <param name="Maxp">最大点</param>
    ''' <param name="Minp">最小点</param>
    Public Sub GetMaxpAndMinp(ByRef Maxp As xPoint, ByRef Minp As xPoint)
        ' These are the corners of the axis-aligned box; for example, (3,1) and (0,5) give Maxp
        ' (3,5) and Minp (0,1).
        Maxp = New xPoint(Math.Max(Sp.X, Ep.X), Math.Max(Sp.Y, Ep.Y))
        Minp = New xPoint(Math.Min(Sp.X, Ep.X), Math.Min(Sp.Y, Ep.Y))
    End Sub
#End Region

#Region " 二次开发-CAD "
    ''' <summary>
    ''' 二次开发绘图
    ''' </summary>
    ''' <param name="DrawBox">绘图区</param>
    Public Overloads Function DrawMe(ByRef DrawBox As vdFramedControl) As Long
        Try
            ' The vdLine takes the active document's defaults without being registered, and is
            ' then added to the active layout's entities. Any exception is discarded and ID keeps
            ' its previous value.
            Dim cLine As VectorDraw.Professional.vdFigures.vdLine = New VectorDraw.Professional.vdFigures.vdLine()
            cLine.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
            cLine.setDocumentDefaults()
            cLine.StartPoint = Sp.ToVDgPoint
            cLine.EndPoint = Ep.ToVDgPoint
            cLine.Layer = GetLayerByName(Layer, DrawBox)
            DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(cLine)
            ID = cLine.Id
        Catch ex As Exception

        End Try
        Return ID
    End Function
    ''' <summary>
    ''' 二次开发绘图-画入块中
    ''' </summary>
    ''' <param name="DrawBox">绘图区</param>
    ''' <param name="Block_Obj">块对象</param>
    Public Overloads Function DrawToBlock(ByRef DrawBox As vdFramedControl, ByRef Block_Obj As VectorDraw.Professional.vdPrimaries.vdBlock) As Long
        ' This follows the same steps as the VectorDraw DrawMe but adds the line to Block_Obj.
        ' There is no Try here, so exceptions reach the caller.
        Dim cLine As VectorDraw.Professional.vdFigures.vdLine = New VectorDraw.Professional.vdFigures.vdLine()
        cLine.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
        cLine.setDocumentDefaults()
        cLine.StartPoint = Sp.ToVDgPoint
        cLine.EndPoint = Ep.ToVDgPoint
        cLine.Layer = GetLayerByName(Layer, DrawBox)
        Block_Obj.Entities.AddItem(cLine)
        ID = cLine.Id
        Return ID
    End Function
#End Region

End Class
