' Models a mitred pipe bend made of NodeQty straight pieces set around a centreline arc. The arc
' has radius Radius = RadiusRate × OutSideDiameter and sweeps AllAngle. The setters clamp their
' inputs, and ToPipe and DrawMe both read the private fields directly, so a changed property shows
' on the next call of either. ToPipe lays every piece end to end on one xPipe as pairs of angled
' end cuts with General.MySet.PipeSpace between pieces. DrawMe draws the plan view into a
' VectorDraw control. Both split the sweep the same way, with end pieces spanning half a step and
' middle pieces a full step, so the cut distances match the drawn segment lengths.
Imports VectorDraw
Imports VectorDraw.Geometry

Public Class xMitre
    Public Property Name As String = "Mitre1"
    Public Property OutSideDiameter As Double = 114.3#
    Public Property Thickness As Double = 5
    Public Property Material As xMaterial = New xMaterial("Q235-A", "235", 7.85, CutStyle.All, 235, 410, "")

    Private _Quantity As Integer = 1
    ''' <summary>
    ''' Multiplier on OutSideDiameter that gives Radius; the setter keeps it at 1 or above.
    ''' </summary>
    Private _RadiusRate As Double = 3
    ''' <summary>
    ''' Total sweep in radians (default PI/2), divided among the pieces by Angle, ToPipe and DrawMe.
    ''' </summary>
    Private _AllAngle As Double = System.Math.PI / 2
    ''' <summary>
    ''' Number of straight pieces in the bend, held within 2..30 by the NodeQty setter.
    ''' </summary>
    Private _NodeQty As Integer = 5

    ''' <summary>
    ''' Extra straight length on the first piece (and _EndLength on the last); ToPipe moves cuts by
    ''' it and DrawMe shifts the caps and walls by it.
    ''' </summary>
    Private _StartLength As Double = 0
    Private _EndLength As Double = 0

    Public Note As String

#Region "属性"

    Public Property Quantity() As Integer
        Get
            Return _Quantity
        End Get
        Set(ByVal value As Integer)
            ' Zero and negative values are stored as 1.
            _Quantity = System.Math.Max(value, 1)
        End Set
    End Property

    ''' <summary>
    ''' 弯曲系数
    ''' </summary>
    Public Property RadiusRate() As Double
        Get
            Return _RadiusRate
        End Get
        Set(ByVal value As Double)
            ' Rates below 1 are raised to 1, so Radius is never less than one outside diameter.
            _RadiusRate = System.Math.Max(1.0, value)
        End Set
    End Property

    Public ReadOnly Property Radius() As Double
        Get
            ' With the defaults this is 3 × 114.3 = 342.9.
            Return _RadiusRate * _OutSideDiameter
        End Get
    End Property


    Public Property AllAngle() As Double
        Get
            Return _AllAngle
        End Get
        Set(ByVal Value As Double)
            ' The stored sweep is clamped between the results of General.Ator(5) and
            ' General.Ator(270).
            _AllAngle = System.Math.Min(System.Math.Max(Value, General.Ator(5)), General.Ator(270))
        End Set
    End Property

    ''' <summary>
    ''' Angular span of one full piece. With three or more pieces the two end pieces each cover only
    ''' half a span, so the sweep is divided by NodeQty − 1: PI/2 with 5 pieces gives PI/8. NodeQty
    ''' = 2 is the only other case the setter allows, and then each piece covers AllAngle / 2.
    ''' </summary>
    Public ReadOnly Property Angle() As Double
        Get
            If _NodeQty >= 3 Then
                Return _AllAngle / (_NodeQty - 1)
            Else
                Return _AllAngle / _NodeQty
            End If
        End Get
    End Property

    Public Property StartLength() As Double
        Get
            Return _StartLength
        End Get
        Set(ByVal Value As Double)
            ' Negative lengths are kept by magnitude, so -50 is stored as 50.
            _StartLength = System.Math.Abs(Value)
        End Set
    End Property

    Public Property EndLength() As Double
        Get
            Return _EndLength
        End Get
        Set(ByVal Value As Double)
            _EndLength = System.Math.Abs(Value)
        End Set
    End Property

    Public Property NodeQty() As Integer
        Get
            Return _NodeQty
        End Get
        Set(ByVal Value As Integer)
            ' 1 becomes 2 and 40 becomes 30, so the Else branches below only ever run with NodeQty
            ' = 2.
            _NodeQty = System.Math.Min(System.Math.Max(Value, 2), 30)
        End Set
    End Property

#End Region

#Region "函数"

    ''' <summary>
    ''' Builds one xPipe that holds every piece as a ToStart cut followed by a ToEnd cut, which
    ''' gives 2 × NodeQty cuts in order of DisWithStart. The new pipe's shapes are cleared before
    ''' any cut is added.
    ''' </summary>
    Public Function ToPipe() As xPipe
        Dim i As Long
        Dim EndCut As xEndcut
        ToPipe = New xPipe(_Name, 1, _OutSideDiameter, _Thickness, 1000, _Material.Name, 1, "")
        ToPipe.Quantity = Me.Quantity

        If _NodeQty >= 3 Then
            Dim AngleTemp As Double
            Dim workDis As Double
            Dim myThk As Double

            ' Half the span of a middle piece: PI/2 / ((5 − 1) × 2) = PI/16 with the defaults.
            AngleTemp = _AllAngle / ((_NodeQty - 1) * 2)
            ' Centreline length from a piece's tangent point to its mitre: 342.9 × tan(PI/16) ≈
            ' 68.21 with the defaults. End pieces are therefore 68.21 long and middle pieces
            ' 136.42, before StartLength and EndLength are added.
            myThk = Radius * Math.Tan(AngleTemp)


            ToPipe.Shapes.Clear()
            '0
            EndCut = New xEndcut(_OutSideDiameter, _Thickness, 0, 0, 0)
            EndCut.Director = DirectorType.ToStart
            ToPipe.AddShape(EndCut)
            '1
            workDis = myThk
            ' First mitre, tilted by +AngleTemp.
            EndCut = New xEndcut(_OutSideDiameter, _Thickness, 0, workDis, AngleTemp)
            EndCut.Director = DirectorType.ToEnd
            ToPipe.AddShape(EndCut)
            ' One pass per middle piece (3 with the defaults). Odd i tilts both of the piece's
            ' cuts by −AngleTemp and even i by +AngleTemp, so the two faces of every seam have
            ' opposite signs; for five pieces the tilts run +, −−, ++, −−, +.
            For i = 1 To _NodeQty - 2
                '2-3
                workDis += General.MySet.PipeSpace
                If (i Mod 2) = 1 Then
                    EndCut = New xEndcut(_OutSideDiameter, _Thickness, 0, workDis, AngleTemp * (-1))
                Else
                    EndCut = New xEndcut(_OutSideDiameter, _Thickness, 0, workDis, AngleTemp)
                End If
                EndCut.Director = DirectorType.ToStart
                ToPipe.AddShape(EndCut)

                workDis += myThk * 2
                If (i Mod 2) = 1 Then
                    EndCut = New xEndcut(_OutSideDiameter, _Thickness, 0, workDis, AngleTemp * (-1))
                Else
                    EndCut = New xEndcut(_OutSideDiameter, _Thickness, 0, workDis, AngleTemp)
                End If
                EndCut.Director = DirectorType.ToEnd
                ToPipe.AddShape(EndCut)
            Next
            '4
            workDis += General.MySet.PipeSpace
            ' The last middle piece had i = NodeQty − 2, so NodeQty's parity gives the sign
            ' opposite to that piece's cuts. For even NodeQty the last middle cuts were +, so this
            ' cut is −.
            If _NodeQty Mod 2 = 0 Then
                EndCut = New xEndcut(_OutSideDiameter, _Thickness, 0, workDis, AngleTemp * (-1))
            Else
                EndCut = New xEndcut(_OutSideDiameter, _Thickness, 0, workDis, AngleTemp)
            End If
            EndCut.Director = DirectorType.ToStart
            ToPipe.AddShape(EndCut)
            '5
            workDis += myThk
            ' Square end of the last piece.
            EndCut = New xEndcut(_OutSideDiameter, _Thickness, 0, workDis, 0)
            EndCut.Director = DirectorType.ToEnd
            ToPipe.AddShape(EndCut)


        Else
            Dim AngleTemp As Double
            Dim workDis As Double
            Dim myThk As Double
            ' Two pieces meet at one mitre at half the sweep; for PI/2 this gives myThk = 342.9 ×
            ' tan(PI/4) = 342.9.
            AngleTemp = _AllAngle / _NodeQty
            myThk = Radius * Math.Tan(AngleTemp)


            ToPipe.Shapes.Clear()
            '0
            EndCut = New xEndcut(_OutSideDiameter, _Thickness, 0, 0, 0)
            EndCut.Director = DirectorType.ToStart
            ToPipe.AddShape(EndCut)
            '1
            workDis = myThk
            EndCut = New xEndcut(_OutSideDiameter, _Thickness, 0, workDis, AngleTemp)
            EndCut.Director = DirectorType.ToEnd
            ToPipe.AddShape(EndCut)
            '2
            workDis += General.MySet.PipeSpace
            ' The second piece starts with the opposite tilt to the first piece's end.
            EndCut = New xEndcut(_OutSideDiameter, _Thickness, 0, workDis, AngleTemp * (-1))
            EndCut.Director = DirectorType.ToStart
            ToPipe.AddShape(EndCut)
            '3
            workDis += myThk
            EndCut = New xEndcut(_OutSideDiameter, _Thickness, 0, workDis, 0)
            EndCut.Director = DirectorType.ToEnd
            ToPipe.AddShape(EndCut)


        End If

        ' The loop starts at index 1 so the square start stays at 0. Every later cut moves out by
        ' StartLength, which lengthens only the first piece.
        For i = 1 To ToPipe.Shapes.Count - 1
            EndCut = ToPipe.Shapes(CInt(i))
            EndCut.DisWithStart = EndCut.DisWithStart + _StartLength
        Next
        ' The last cut also moves by EndLength, which lengthens only the last piece; with both
        ' lengths at their default of 0 nothing moves.
        EndCut = ToPipe.Shapes(ToPipe.Shapes.Count - 1)
        EndCut.DisWithStart = EndCut.DisWithStart + _EndLength
    End Function

    ''' <summary>
    ''' Draws the plan view with the bend centre at the origin and the start at angle 0. The drawing
    ''' has the inner and outer walls at Radius ∓ OutSideDiameter/2, the centreline, a seam across
    ''' the pipe at each mitre, and end caps at both ends. Existing entities are erased first, and
    ''' the view is fitted at the end.
    ''' </summary>
    Public Sub DrawMe(ByRef DrawBox As vdControls.vdFramedControl)
        '清除画图区
        DrawBox.BaseControl.ActiveDocument.osnapMode = OsnapMode.END
        DrawBox.BaseControl.ActiveDocument.ActiveLayOut.Entities.EraseAll()

        Dim x0 As New xPoint(0, 0, 0)
        Dim angleTemp As Double
        Dim disL As Double
        Dim disT As Double
        Dim disR As Double
        Dim i As Integer

        '最大扇形弧
        Dim myArc As New Professional.vdFigures.vdArc
        myArc.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
        myArc.setDocumentDefaults()
        myArc.Center = New gPoint(0, 0, 0)
        myArc.Radius = Radius
        myArc.StartAngle = 0
        ' Reference arc along the centreline over the whole sweep.
        myArc.EndAngle = AllAngle
        DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(myArc)


        If _NodeQty >= 3 Then
            ' Same half-angle as ToPipe. Mitre corners sit at angles (2k+1)·angleTemp on radius
            ' Radius/cos(angleTemp), so each straight centreline segment touches the arc at its
            ' midpoint, and its half-length Radius·tan(angleTemp) equals ToPipe's myThk. disT and
            ' disR scale the wall radii in the same way.
            angleTemp = _AllAngle / ((_NodeQty - 1) * 2)
            disL = Radius / Math.Cos(angleTemp)
            disT = (Radius - _OutSideDiameter / 2) / Math.Cos(angleTemp)
            disR = (Radius + _OutSideDiameter / 2) / Math.Cos(angleTemp)

            '0
            Dim myLine As New Professional.vdFigures.vdLine
            myLine.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
            myLine.setDocumentDefaults()

            Dim angle0 As Double
            Dim angle1 As Double
            Dim x1 As xPoint
            Dim x2 As xPoint

            angle0 = 0
            angle1 = angle0 + angleTemp
            ' Start cap across the pipe at angle 0, shifted by StartLength toward angle0 − PI/2,
            ' straight back along the first piece's axis.
            x1 = x0.Polar(angle0, Radius - _OutSideDiameter / 2)
            x2 = x0.Polar(angle0, Radius + _OutSideDiameter / 2)
            myLine.StartPoint = x1.Polar(angle0 - (System.Math.PI / 2), _StartLength).ToVDgPoint
            myLine.EndPoint = x2.Polar(angle0 - (System.Math.PI / 2), _StartLength).ToVDgPoint
            DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(myLine)
            '1
            myLine = New Professional.vdFigures.vdLine
            myLine.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
            myLine.setDocumentDefaults()

            ' Inner wall of the first piece, from the shifted start to the first mitre corner; the
            ' outer wall that follows is built the same way.
            x1 = x0.Polar(angle0, Radius - _OutSideDiameter / 2)
            x2 = x0.Polar(angle1, disT)
            myLine.StartPoint = x1.Polar(angle0 - (System.Math.PI / 2), _StartLength).ToVDgPoint
            myLine.EndPoint = x2.ToVDgPoint
            DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(myLine)
            '2
            myLine = New Professional.vdFigures.vdLine
            myLine.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
            myLine.setDocumentDefaults()

            x1 = x0.Polar(angle0, Radius + _OutSideDiameter / 2)
            x2 = x0.Polar(angle1, disR)
            myLine.StartPoint = x1.Polar(angle0 - (System.Math.PI / 2), _StartLength).ToVDgPoint
            myLine.EndPoint = x2.ToVDgPoint
            DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(myLine)
            '3
            myLine = New Professional.vdFigures.vdLine
            myLine.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
            myLine.setDocumentDefaults()

            ' The centreline starts on the arc itself and is not shifted by StartLength, unlike
            ' the walls and the cap.
            x1 = x0.Polar(angle0, Radius)
            x2 = x0.Polar(angle1, disL)
            myLine.StartPoint = x1.ToVDgPoint
            myLine.EndPoint = x2.ToVDgPoint
            DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(myLine)
            '4
            myLine = New Professional.vdFigures.vdLine
            myLine.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
            myLine.setDocumentDefaults()

            ' Seam across the pipe at the first mitre.
            x1 = x0.Polar(angle1, disT)
            x2 = x0.Polar(angle1, disR)
            myLine.StartPoint = x1.ToVDgPoint
            myLine.EndPoint = x2.ToVDgPoint
            DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(myLine)


            ' Each middle piece spans 2 × angleTemp. It draws chords between consecutive mitre
            ' corners for both walls and the centreline, then the seam at its far end.
            For i = 1 To _NodeQty - 2
                '5
                angle0 = angle1
                angle1 = angle0 + angleTemp * 2
                myLine = New Professional.vdFigures.vdLine
                myLine.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
                myLine.setDocumentDefaults()

                x1 = x0.Polar(angle0, disT)
                x2 = x0.Polar(angle1, disT)
                myLine.StartPoint = x1.ToVDgPoint
                myLine.EndPoint = x2.ToVDgPoint
                DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(myLine)
                '6
                myLine = New Professional.vdFigures.vdLine
                myLine.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
                myLine.setDocumentDefaults()

                x1 = x0.Polar(angle0, disR)
                x2 = x0.Polar(angle1, disR)
                myLine.StartPoint = x1.ToVDgPoint
                myLine.EndPoint = x2.ToVDgPoint
                DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(myLine)
                '7
                myLine = New Professional.vdFigures.vdLine
                myLine.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
                myLine.setDocumentDefaults()

                x1 = x0.Polar(angle0, disL)
                x2 = x0.Polar(angle1, disL)
                myLine.StartPoint = x1.ToVDgPoint
                myLine.EndPoint = x2.ToVDgPoint
                DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(myLine)
                '8
                myLine = New Professional.vdFigures.vdLine
                myLine.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
                myLine.setDocumentDefaults()

                x1 = x0.Polar(angle1, disT)
                x2 = x0.Polar(angle1, disR)
                myLine.StartPoint = x1.ToVDgPoint
                myLine.EndPoint = x2.ToVDgPoint
                DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(myLine)
            Next
            '9.0
            angle0 = angle1
            angle1 = angle0 + angleTemp
            myLine = New Professional.vdFigures.vdLine
            myLine.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
            myLine.setDocumentDefaults()

            x1 = x0.Polar(angle0, disT)
            x2 = x0.Polar(angle1, Radius - _OutSideDiameter / 2)
            myLine.StartPoint = x1.ToVDgPoint
            ' The wall end is pushed forward by EndLength toward angle1 + PI/2, which is the
            ' direction of travel at the end of the bend.
            myLine.EndPoint = x2.Polar(angle1 + (System.Math.PI / 2), _EndLength).ToVDgPoint
            DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(myLine)
            '9.1
            myLine = New Professional.vdFigures.vdLine
            myLine.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
            myLine.setDocumentDefaults()

            x1 = x0.Polar(angle0, disR)
            x2 = x0.Polar(angle1, Radius + _OutSideDiameter / 2)
            myLine.StartPoint = x1.ToVDgPoint
            myLine.EndPoint = x2.Polar(angle1 + (System.Math.PI / 2), _EndLength).ToVDgPoint
            DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(myLine)
            myLine = New Professional.vdFigures.vdLine
            myLine.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
            myLine.setDocumentDefaults()

            ' The centreline of the last piece ends on the arc and is not shifted by EndLength.
            x1 = x0.Polar(angle0, disL)
            x2 = x0.Polar(angle1, Radius)
            myLine.StartPoint = x1.ToVDgPoint
            myLine.EndPoint = x2.ToVDgPoint
            DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(myLine)

            myLine = New Professional.vdFigures.vdLine
            myLine.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
            myLine.setDocumentDefaults()

            ' End cap across the pipe at AllAngle, shifted by EndLength together with the walls.
            x1 = x0.Polar(angle1, Radius - _OutSideDiameter / 2)
            x2 = x0.Polar(angle1, Radius + _OutSideDiameter / 2)
            myLine.StartPoint = x1.Polar(angle1 + (System.Math.PI / 2), _EndLength).ToVDgPoint
            myLine.EndPoint = x2.Polar(angle1 + (System.Math.PI / 2), _EndLength).ToVDgPoint
            DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(myLine)


        Else
            ' Two pieces: one mitre corner at AllAngle / 2, with the same drawing steps and no
            ' middle loop.
            angleTemp = _AllAngle / _NodeQty
            disL = Radius / Math.Cos(angleTemp)
            disT = (Radius - _OutSideDiameter / 2) / Math.Cos(angleTemp)
            disR = (Radius + _OutSideDiameter / 2) / Math.Cos(angleTemp)

            '0
            Dim myLine As New Professional.vdFigures.vdLine
            myLine.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
            myLine.setDocumentDefaults()

            Dim angle0 As Double
            Dim angle1 As Double
            Dim x1 As xPoint
            Dim x2 As xPoint

            angle0 = 0
            angle1 = angle0 + angleTemp
            x1 = x0.Polar(angle0, Radius - _OutSideDiameter / 2)
            x2 = x0.Polar(angle0, Radius + _OutSideDiameter / 2)
            myLine.StartPoint = x1.Polar(angle0 - (System.Math.PI / 2), _StartLength).ToVDgPoint
            myLine.EndPoint = x2.Polar(angle0 - (System.Math.PI / 2), _StartLength).ToVDgPoint
            DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(myLine)
            '1
            myLine = New Professional.vdFigures.vdLine
            myLine.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
            myLine.setDocumentDefaults()

            x1 = x0.Polar(angle0, Radius - _OutSideDiameter / 2)
            x2 = x0.Polar(angle1, disT)
            myLine.StartPoint = x1.Polar(angle0 - (System.Math.PI / 2), _StartLength).ToVDgPoint
            myLine.EndPoint = x2.ToVDgPoint
            DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(myLine)
            '2
            myLine = New Professional.vdFigures.vdLine
            myLine.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
            myLine.setDocumentDefaults()

            x1 = x0.Polar(angle0, Radius + _OutSideDiameter / 2)
            x2 = x0.Polar(angle1, disR)
            myLine.StartPoint = x1.Polar(angle0 - (System.Math.PI / 2), _StartLength).ToVDgPoint
            myLine.EndPoint = x2.ToVDgPoint
            DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(myLine)
            '3
            myLine = New Professional.vdFigures.vdLine
            myLine.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
            myLine.setDocumentDefaults()

            x1 = x0.Polar(angle0, Radius)
            x2 = x0.Polar(angle1, disL)
            myLine.StartPoint = x1.ToVDgPoint
            myLine.EndPoint = x2.ToVDgPoint
            DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(myLine)
            '4
            myLine = New Professional.vdFigures.vdLine
            myLine.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
            myLine.setDocumentDefaults()

            x1 = x0.Polar(angle1, disT)
            x2 = x0.Polar(angle1, disR)
            myLine.StartPoint = x1.ToVDgPoint
            myLine.EndPoint = x2.ToVDgPoint
            DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(myLine)
            '5
            angle0 = angle1
            ' The second half-step ends at AllAngle.
            angle1 = angle0 + angleTemp
            myLine = New Professional.vdFigures.vdLine
            myLine.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
            myLine.setDocumentDefaults()

            x1 = x0.Polar(angle0, disT)
            x2 = x0.Polar(angle1, Radius - _OutSideDiameter / 2)
            myLine.StartPoint = x1.ToVDgPoint
            myLine.EndPoint = x2.Polar(angle1 + (System.Math.PI / 2), _EndLength).ToVDgPoint
            DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(myLine)
            '6
            myLine = New Professional.vdFigures.vdLine
            myLine.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
            myLine.setDocumentDefaults()

            x1 = x0.Polar(angle0, disR)
            x2 = x0.Polar(angle1, Radius + _OutSideDiameter / 2)
            myLine.StartPoint = x1.ToVDgPoint
            myLine.EndPoint = x2.Polar(angle1 + (System.Math.PI / 2), _EndLength).ToVDgPoint
            DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(myLine)
            '7
            myLine = New Professional.vdFigures.vdLine
            myLine.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
            myLine.setDocumentDefaults()

            x1 = x0.Polar(angle0, disL)
            x2 = x0.Polar(angle1, Radius)
            myLine.StartPoint = x1.ToVDgPoint
            myLine.EndPoint = x2.ToVDgPoint
            DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(myLine)
            '8
            myLine = New Professional.vdFigures.vdLine
            myLine.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
            myLine.setDocumentDefaults()

            x1 = x0.Polar(angle1, Radius - _OutSideDiameter / 2)
            x2 = x0.Polar(angle1, Radius + _OutSideDiameter / 2)
            myLine.StartPoint = x1.Polar(angle1 + (System.Math.PI / 2), _EndLength).ToVDgPoint
            myLine.EndPoint = x2.Polar(angle1 + (System.Math.PI / 2), _EndLength).ToVDgPoint
            DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(myLine)
        End If

        ' Fits the view to the drawn entities and refreshes the control.
        DrawBox.BaseControl.ActiveDocument.ZoomAll()
        DrawBox.BaseControl.ActiveDocument.Redraw(True)
    End Sub
#End Region

End Class
