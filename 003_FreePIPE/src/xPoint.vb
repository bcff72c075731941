' Represents a point with X, Y and Z coordinates and provides plane geometry on X and Y. Distance,
' GetAngle and Polar are the building blocks: Rotation and SetScale convert the point to an angle
' and radius around a base point, change one of them, and rebuild the point with Polar. SetMir2P
' uses Rotation to mirror across any line through two points. The two DrawMe overloads add the
' point to a drawing, store the drawing's identifier in ID and return it. Most methods swallow
' exceptions, so a failure leaves a default or partly updated result.
Partial Public Class xPoint
    Inherits xShape
    Private _X As Double
    Private _Y As Double
    Private _Z As Double

    Public Sub New(Optional ByVal X_ As Double = 0, Optional ByVal Y_ As Double = 0, Optional ByVal Z_ As Double = 0)
        MyBase.New(1000000, "0", "Point", "")
        Me.X = X_
        Me.Y = Y_
        Me.Z = Z_
    End Sub
    Public Sub New(ByVal Ap As xPoint)
        MyBase.New(1000000, "0", "Point", "")
        Me.X = Ap.X
        Me.Y = Ap.Y
        Me.Z = Ap.Z
    End Sub
    Public Property X() As Double
        Set(ByVal value As Double)
            _X = value
        End Set
        Get

            X = _X
        End Get
    End Property

    Public Property Y() As Double
        Set(ByVal value As Double)
            _Y = value
        End Set
        Get
            Y = _Y
        End Get
    End Property
    Public Property Z() As Double
        Set(ByVal value As Double)
            _Z = value
        End Set
        Get
            Z = _Z
        End Get
    End Property
    Overloads Function DrawMe(ByRef DrawBox As Object) As Long
        Try
            ' The object is late-bound, so any object that exposes CreatePoint and SetString works
            ' here. Z is always passed as 0.
            Me.ID = DrawBox.CreatePoint(Me.X, Me.Y, 0)
            DrawBox.SetString(Me.ID, -310, Me.Layer)
            DrawMe = Me.ID
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Distance in the X-Y plane only; Z is ignored.
    ''' </summary>
    Function Distance(ByRef Epoint As xPoint) As Double
        Try
            Dim deltaX As Double
            Dim deltaY As Double
            deltaX = Epoint.X - X
            deltaY = Epoint.Y - Y

            Distance = Math.Sqrt(deltaX * deltaX + deltaY * deltaY)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns the direction from this point to Epoint in radians, counterclockwise from +X, in the
    ''' range from 0 up to but not including 2π. Example: from (0,0) to (1,-1), deltaX=1 and
    ''' deltaY=-1, giving 2π−atan(1) = 7π/4.
    ''' </summary>
    Function GetAngle(ByRef Epoint As xPoint) As Double
        Try

            Dim deltaX As Double
            Dim deltaY As Double
            deltaX = Epoint.X - Me.X
            deltaY = Epoint.Y - Me.Y

            ' Axis-aligned cases are handled first so the atan branches never divide by zero.
            ' Coincident points fall into the Else branch and return π.
            If deltaY = 0 Then
                If deltaX > 0 Then
                    GetAngle = 0
                    Exit Function
                Else
                    GetAngle = Math.PI
                    Exit Function
                End If
            End If
            If deltaX = 0 Then
                If deltaY > 0 Then
                    GetAngle = Math.PI / 2
                    Exit Function
                Else
                    ' Pointing straight down, three quarters of a turn.
                    GetAngle = 4.71238898038469
                    Exit Function
                End If
            End If
            If deltaX > 0 And deltaY > 0 Then
                GetAngle = Math.Atan(deltaY / deltaX)
                Exit Function
            End If

            If deltaX > 0 And deltaY < 0 Then
                GetAngle = 2 * Math.PI - Math.Atan(Math.Abs(deltaY / deltaX))
                Exit Function
            End If

            If deltaX < 0 And deltaY > 0 Then
                GetAngle = Math.PI - Math.Atan(Math.Abs(deltaY / deltaX))
                Exit Function
            End If

            If deltaX < 0 And deltaY < 0 Then
                GetAngle = Math.PI + Math.Atan(Math.Abs(deltaY / deltaX))
                Exit Function
            End If

        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Builds a new point at angle Ang and distance Dis from this point; this point is unchanged,
    ''' and the new point's Z stays 0.
    ''' </summary>
    Function Polar(ByVal Ang As Double, ByVal Dis As Double) As xPoint
        Dim deltaX As Double
        Dim deltaY As Double
        Dim resultPoint As New xPoint(0, 0, 0)
        Try
            deltaY = Math.Sin(Ang) * Dis
            deltaX = Math.Cos(Ang) * Dis
            resultPoint.X = Me.X + deltaX
            resultPoint.Y = Me.Y + deltaY
        Catch ex As Exception

        End Try
        Return resultPoint
    End Function
    ''' <summary>
    ''' Translates this point by the vector from Spoint to Epoint, so it moves by the same offset.
    ''' </summary>
    Sub Move(ByRef Spoint As xPoint, ByRef Epoint As xPoint)
        Dim dx As Double
        Dim dy As Double

        Try
            dx = Epoint.X - Spoint.X
            dy = Epoint.Y - Spoint.Y

            _X += dx
            _Y += dy
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Rotates this point about Bp by Ang radians, updates X and Y in place and also returns the
    ''' rotated copy. Example: Bp (0,0), point (1,0), Ang π/2 gives radius 1 and angle π/2, which is
    ''' about (0,1).
    ''' </summary>
    Function Rotation(ByRef Bp As xPoint, ByVal Ang As Double) As xPoint
        Rotation = New xPoint(0, 0, 0)
        Try
            Dim OldAngle As Double
            Dim Radius As Double
            OldAngle = Bp.GetAngle(Me)
            Radius = Bp.Distance(Me)
            OldAngle += Ang
            Rotation = Bp.Polar(OldAngle, Radius)
            X = Rotation.X
            Y = Rotation.Y

        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Scales this point's distance from Bp by Sc and keeps its direction. Example: Bp (0,0), point
    ''' (2,0), Sc 3 gives (6,0).
    ''' </summary>
    Sub SetScale(ByRef Bp As xPoint, ByVal Sc As Double)
        Dim Radius As Double
        Dim Angle As Double
        Dim p As New xPoint(0, 0, 0)
        Try
            Radius = Bp.Distance(Me)
            Angle = Bp.GetAngle(Me)
            Radius *= Sc
            p = Bp.Polar(Angle, Radius)
            Me.X = p.X
            Me.Y = p.Y

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Mirrors only X across the vertical line through Bp; Y is kept. Example: Bp.X=3, X=5 gives
    ''' X=1.
    ''' </summary>
    Sub SetMir(ByRef Bp As xPoint)
        Try
            X = 2 * Bp.X - X
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns a copy mirrored across the line through Sp and Ep; this point is unchanged. The copy
    ''' is rotated so that the line becomes horizontal through Sp, its Y is reflected about Sp.Y,
    ''' and then it is rotated back. Z is not copied.
    ''' </summary>
    Function SetMir2P(ByVal Sp As xPoint, ByVal Ep As xPoint) As xPoint
        Dim p2 As New xPoint(0, 0, 0)
        p2.X = Me.X
        p2.Y = Me.Y
        p2.Layer = Me.Layer
        Dim ang As Double
        Try
            ang = Sp.GetAngle(Ep)
            p2.Rotation(Sp, ang * -1)
            p2.Y = Sp.Y * 2 - p2.Y
            p2.Rotation(Sp, ang)
        Catch ex As Exception

        End Try
        Return p2
    End Function

    ''' <summary>
    ''' Shadows rather than overrides, so a call through an xShape or Object reference does not
    ''' reach this method.
    ''' </summary>
    Public Shadows Function ToString() As String
        Return _X.ToString & "," & _Y.ToString
    End Function

    Overloads Function DrawMe(ByRef DrawBox As vdControls.vdFramedControl) As Long
        Try
            Dim vdp As New VectorDraw.Professional.vdFigures.vdPoint
            vdp.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
            vdp.setDocumentDefaults()
            vdp.InsertionPoint = Me.ToVDgPoint
            ' GetLayerByName converts the stored layer name into the document's layer object.
            vdp.Layer = GetLayerByName(Me.Layer, DrawBox)
            DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(vdp)
            Me.ID = vdp.Id

        Catch ex As Exception

        End Try
        ' If an exception is swallowed, the earlier ID value is returned unchanged.
        Return Me.ID
    End Function

    Function ToVDgPoint() As VectorDraw.Geometry.gPoint
        Dim tempgpt As New VectorDraw.Geometry.gPoint
        tempgpt.x = X
        tempgpt.y = Y
        tempgpt.z = Z
        Return tempgpt
    End Function

End Class
