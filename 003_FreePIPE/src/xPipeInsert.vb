' Places a pipe along an axis at an offset distance and rotation, optionally reversed, and
' produces four things from it: offset shape copies, a new pipe, a drawing insert and a tagged
' text record. SetShapes reads the base pipe's shapes (reversed when flagged), converts each into
' its typed shape class and adds the insert's rotation and distance. SetToPipe and the Shapes
' property both rely on that rebuild. ToStrings writes KEY:value lines between START_PIPE_INSERT
' and END_PIPE_INSERT. FromStrings reads those lines back and hands any nested START_PIPE…END_PIPE
' block to xPipe.FromStrings.
Imports VectorDraw.Geometry
Imports VectorDraw.Professional.vdFigures
Public Class xPipeInsert
    Private _BasePipe As New xPipe("Pipe1", 1, 114.3, 5.0#, 1000.0#, "Q235-A", 1, "")
    ''' <summary>
    ''' Offset added to every shape's DisWithStart in SetShapes; DrawMe also uses it as the
    ''' insertion point's X.
    ''' </summary>
    Private _DisWithSP As Double = 0.0#
    ''' <summary>
    ''' Added to every shape's Rotation in SetShapes; DrawMe rotates the block about X by its
    ''' negative.
    ''' </summary>
    Private _Rotation As Double = 0.0#
    ''' <summary>
    ''' Rebuilt on every read of Shapes, so it always reflects the current offset, rotation and
    ''' reverse flag.
    ''' </summary>
    Private _Shapes As New ArrayList
    Private _IsReverse As Boolean = False

#Region "Properties"
    Public Property BasePipe() As xPipe
        Get
            Return Me._BasePipe
        End Get
        Set(ByVal value As xPipe)
            Me._BasePipe = value
        End Set
    End Property

    Public Property DisWithSP() As Double
        Get
            Return _DisWithSP
        End Get
        Set(ByVal NewDisWithStart As Double)
            _DisWithSP = NewDisWithStart
        End Set
    End Property

    Public Property Rotation() As Double
        Get
            Return _Rotation
        End Get
        Set(ByVal NewRotation As Double)
            _Rotation = NewRotation
        End Set
    End Property

    Public Property IsReverse() As Boolean
        Get
            Return _IsReverse
        End Get
        Set(ByVal Value As Boolean)
            Me._IsReverse = Value
        End Set
    End Property

    Public Property IsReverseWithStr() As String
        Get
            ' Text form used by ToString and ToStrings.
            If Me._IsReverse Then Return "1" Else Return "0"
        End Get
        Set(ByVal Value As String)
            ' Val("1") = 1 gives True; "0", "", "2" or non-numeric text all give False.
            Me._IsReverse = Val(Value) = 1
        End Set
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return _BasePipe.Name
        End Get
    End Property

    Public ReadOnly Property Shapes() As ArrayList
        Get
            ' SetShapes clears and refills this same ArrayList instance, so a list a caller kept
            ' from an earlier read changes on the next read.
            SetShapes()
            Return _Shapes
        End Get
    End Property

    Public ReadOnly Property Length() As Double
        Get
            Return _BasePipe.Length
        End Get
    End Property
#End Region
    ''' <summary>
    ''' 与管道主体的话，使其在管道最下方，放在桥架上
    ''' </summary>
    ''' <PipeSpace>相对于主管中心线的Z距离默认10</PipeSpace>
    Public Sub DownToBottom(Optional ByVal PipeSpace As Double = 10.0#)
        ' Sets the offset so that the point GetMinp returns ends at distance PipeSpace: with t.Dis
        ' = 35 and the default 10, DisWithSP becomes -25, and 35 + (-25) = 10.
        Dim t As xPipePoint
        Dim tPipe As xPipe
        ' Reverse is applied here as in SetShapes, so the point is measured in the same
        ' orientation the shapes will use.
        If _IsReverse Then
            tPipe = _BasePipe.Reverse
        Else
            tPipe = _BasePipe
        End If
        t = tPipe.GetMinp()
        Me._DisWithSP = PipeSpace - t.Dis
    End Sub

#Region "左边"
    Private Sub SetShapes()
        Dim ti As New ArrayList
        Dim ptp As ArrayList
        Dim newEndcut As xEndcut
        Dim newNotch As xNotch
        Dim newOpen As xOpen
        Dim newPenetration As xPenetration
        Dim newThreeply As xThreeply
        Dim newTrevet As xTrevet
        Dim newSit As xSit
        Dim tNewpipe As New xPipe(Me._BasePipe)
        If _IsReverse Then
            ptp = tNewpipe.Reverse().Shapes
        Else
            ptp = tNewpipe.Shapes
        End If
        ' Cleared first so that repeated reads of Shapes do not accumulate duplicates.
        _Shapes.Clear()
        For Each ts As xPipeShape In ptp
            ' The string type is matched against the integer case labels below.
            Dim ttype As String = ts.Type
            ' The type code picks the shape class: 1 end cut, 2 sit, 3 open, 4 penetration, 5
            ' notch, 6 threeply, 7 trevet, 8 flower. Shapes of any other type are dropped.
            Select Case ttype
                Case 1
                    newEndcut = New xEndcut(ts)
                    ' Example: a shape at DisWithStart 200 on an insert with DisWithSP 500 ends at
                    ' 700.
                    newEndcut.Rotation += _Rotation
                    newEndcut.DisWithStart += _DisWithSP
                    Me._Shapes.Add(newEndcut)
                Case 3
                    newOpen = New xOpen(ts)
                    newOpen.Rotation += _Rotation
                    newOpen.DisWithStart += _DisWithSP
                    Me._Shapes.Add(newOpen)
                Case 4
                    newPenetration = New xPenetration(ts)
                    newPenetration.Rotation += _Rotation
                    newPenetration.DisWithStart += _DisWithSP
                    Me._Shapes.Add(newPenetration)
                Case 2
                    newSit = New xSit(ts)
                    newSit.Rotation += _Rotation
                    newSit.DisWithStart += _DisWithSP
                    Me._Shapes.Add(newSit)
                Case 5
                    newNotch = New xNotch(ts)
                    newNotch.Rotation += _Rotation
                    newNotch.DisWithStart += _DisWithSP
                    Me._Shapes.Add(newNotch)
                Case 6
                    newThreeply = New xThreeply(ts)
                    newThreeply.Rotation += _Rotation
                    newThreeply.DisWithStart += _DisWithSP
                    Me._Shapes.Add(newThreeply)
                Case 7
                    newTrevet = New xTrevet(ts)
                    newTrevet.Rotation += _Rotation
                    newTrevet.DisWithStart += _DisWithSP
                    Me._Shapes.Add(newTrevet)
                Case 8
                    Dim newFlower As New xFlower(ts)
                    newFlower.Rotation += _Rotation
                    newFlower.DisWithStart += _DisWithSP
                    Me._Shapes.Add(newFlower)
            End Select
        Next
    End Sub

    Public Overloads Function ToString() As String
        ' Produces "name-distance,angle,reverse"; the distance is rounded to three decimals, so
        ' 12.34567 prints as 12.346. The angle comes from _Rotation through Graphic.Set0toPi2 and
        ' General.Rtoa.
        Return _BasePipe.Name & "-" & Math.Round(_DisWithSP, 3).ToString & "," & Math.Round(General.Rtoa(Graphic.Set0toPi2(_Rotation)), 3).ToString & "," & IsReverseWithStr
    End Function


#End Region

#Region "右边"
    Public Function SetToPipe() As xPipe
        ' Only the name, diameter, thickness, shapes and material are copied from the base pipe.
        ' The remaining constructor values, such as the 1000 length, stay as given here.
        Dim nPipe As New xPipe("Pipe1", 1, 114.3, 5.0#, 1000.0#, "Q235-A", 1, "")
        nPipe.Name = _BasePipe.Name & "-Insert"
        nPipe.OutsideDiameter = _BasePipe.OutsideDiameter
        nPipe.Thickness = _BasePipe.Thickness
        ' Reading Me.Shapes triggers SetShapes, so the new pipe receives shapes already shifted
        ' and rotated by this insert.
        nPipe.Shapes = Me.Shapes
        nPipe.Material = _BasePipe.Material
        ' Returns Nothing when there are no shapes, so callers must test the result.
        If nPipe.Shapes.Count = 0 Then
            nPipe = Nothing
        End If
        Return nPipe
    End Function

    Public Sub DrawMe(ByRef DrawBox As vdControls.vdFramedControl)
        ' The block is built from the unshifted base pipe; placement comes only from the insert's
        ' transform and insertion point.
        Dim tBlock As VectorDraw.Professional.vdPrimaries.vdBlock = _BasePipe.CreateToBlock(DrawBox, True)
        Dim tInsert As New vdInsert
        Dim tMatrix As New Matrix()
        ' Reversal is drawn as a half turn about Z; rotation is then applied about X.
        If _IsReverse Then tMatrix.RotateZMatrix(Math.PI)
        If _Rotation <> 0.0# Then tMatrix.RotateXMatrix(Graphic.Set0toPi2(-_Rotation))
        ' The matrix is applied before the insertion point is set, so the shift along X to
        ' _DisWithSP is not itself rotated.
        tInsert.Transformby(tMatrix)
        tInsert.InsertionPoint = New gPoint(_DisWithSP, 0.0#, 0.0#)
        tInsert.Block = tBlock
        tInsert.ToolTip = Me.ToString & " (FreePIPE)"
        ' The insert is given the active document and its defaults before it is added to the
        ' active layout's entities.
        tInsert.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
        tInsert.setDocumentDefaults()
        DrawBox.BaseControl.ActiveDocument.ActiveLayOut.Entities.AddItem(tInsert)
    End Sub

#End Region

    Public Function ToStrings(Optional ByVal WithPipe As Boolean = False) As ArrayList
        Dim s As New ArrayList
        s.Add("START_PIPE_INSERT")
        s.Add("PIPENAME:" & _BasePipe.Name)
        s.Add("ROTATION:" & Me._Rotation.ToString)
        s.Add("DISTANCE:" & Me._DisWithSP.ToString)
        s.Add("REVERSE:" & Me.IsReverseWithStr)
        ' Without WithPipe only PIPENAME is written, and FromStrings then rebuilds a default pipe
        ' carrying just that name.
        If WithPipe Then
            s.AddRange(_BasePipe.ToStrings)
        End If
        s.Add("END_PIPE_INSERT")
        Return s
    End Function

    Public Sub FromStrings(ByVal Strs As ArrayList)
        Dim tmp As String
        Dim tstr As String = ""
        Dim ts As String
        Dim st As String()
        Dim sst As New ArrayList
        ' tstr = "Pipe" marks lines inside a nested pipe block; those lines are collected in sst.
        ' Outside such a block, lines are read as KEY:value, and unknown keys such as the
        ' START/END_PIPE_INSERT markers are ignored.
        For Each tmp In Strs
            ts = Trim(tmp)
            If ts = "START_PIPE" Then
                sst = New ArrayList
                sst.Add(tmp)
                tstr = "Pipe"
            ElseIf ts = "END_PIPE" Then
                sst.Add(tmp)
                _BasePipe = New xPipe("Pipe1", 1, 114.3, 5.0#, 1000.0#, "Q235-A", 1, "")
                ' Replaces any name-only pipe made from PIPENAME, which ToStrings writes before
                ' the nested pipe block.
                _BasePipe.FromStrings(sst)
                tstr = ""
            Else
                If tstr = "" Then
                    st = Split(Trim(tmp), ":")
                    Dim tmd As String
                    tmd = st(0)
                    If tmd = "PIPENAME" Then
                        If st.Count > 0 Then
                            _BasePipe = New xPipe(st(1), 1, 114.3, 5.0#, 1000.0#, "Q235-A", 1, "")
                        End If
                    ElseIf tmd = "ROTATION" Then
                        If st.Count > 0 Then
                            ' Val reads the leading number, so text that is not numeric yields 0.
                            Me.Rotation = Val(st(1))
                        End If
                    ElseIf tmd = "DISTANCE" Then
                        If st.Count > 0 Then
                            Me.DisWithSP = Val(st(1))
                        End If
                    ElseIf tmd = "REVERSE" Then
                        If st.Count > 0 Then
                            Me.IsReverseWithStr = st(1)
                        End If
                    End If


                Else
                    sst.Add(tmp)
                End If
            End If
        Next

    End Sub

End Class
