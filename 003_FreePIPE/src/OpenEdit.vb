' Runs a dialog that edits the xOpen held in NowShape and previews its outline in DrawBox. Load
' copies NowShape's values into the fields and fills the pick lists with preset steps, and each
' field's LostFocus handler writes its value straight back into NowShape. UpdateShape_Click
' rebuilds NowShape.Shape from the circle, rectangle or drawing-file inputs and redraws it.
' GetPolylineByFile opens a drawing in the same DrawBox document, turns its arcs, circles, lines
' and polylines into xPolylines and joins them into one outline. Selecting the third tab tries to
' read the current outline back into the circle or rectangle fields.
Imports VectorDraw.Geometry
Imports VectorDraw.Serialize
Imports VectorDraw.Professional
Imports VectorDraw.Professional.vdFigures


Public Class OpenEdit
    ''' <summary>
    ''' Public so the opener can assign its own xOpen before the form loads. Load reads from
    ''' whatever instance is here, and the LostFocus handlers change that same instance in place.
    ''' </summary>
    Public NowShape As New xOpen(114.3, 5, Math.PI / 2, 200, 0)
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' OK copies nothing, because edits already reach NowShape through the LostFocus handlers.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Cancel only sets the result, so values already written into NowShape by LostFocus
        ' handlers stay there.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub OpenEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetLanguage()
        ' Hides the property grid beside the drawing by collapsing that panel of its split
        ' container.
        ShowProperty(False)

        OutDiameter.Text = NowShape.OutDiameter.ToString
        ' Diameter and thickness are shown read-only, so their KeyPress and LostFocus handlers get
        ' no user input here.
        OutDiameter.Enabled = False
        Thickness.Text = NowShape.Thickness.ToString
        Thickness.Enabled = False
        DisWithSP.Items.Clear()
        ' Distance presets run from 50 to 5000 in steps of 50, which gives 100 entries.
        Dim Tis As Integer = 50
        Do While Tis <= 5000
            DisWithSP.Items.Add(Tis)
            Tis += 50
        Loop
        DisWithSP.Text = NowShape.DisWithStart.ToString
        Rotation.Items.Clear()
        Dim CA As Double = 0
        ' Rotation presets run from 0 to 360 degrees in steps of 11.25, which gives 33 entries.
        ' 11.25 is exact in binary, so 360 itself is reached and listed.
        Do While CA <= 360
            Rotation.Items.Add(CA.ToString)
            CA += 11.25
        Loop
        ' Rotation is shown after Rtoa and rounded to 5 decimals. Rotation_LostFocus applies Ator
        ' when it writes the value back.
        Rotation.Text = Math.Round(Rtoa(NowShape.Rotation), 5).ToString
        Offset.Items.Clear()
        ' Offset presets run from 0 to half the outer diameter in steps of 0.5. For a diameter of
        ' 114.3 the half is 57.15, so the list ends at 57 with 115 entries.
        Dim Normal As Double = NowShape.OutDiameter / 2
        Dim [OF] As Double = 0
        Do While [OF] <= Normal
            Offset.Items.Add([OF].ToString)
            [OF] += 0.5
        Loop
        Offset.Text = NowShape.OffsetDis.ToString
        Note.Text = NowShape.Note

        ' The bevel is handed to the panel here and copied back only in MyBevelPanel_LostFocus.
        MyBevelPanel.NowBevel = NowShape.Bevel
        ' Checking the circle option raises its CheckedChanged handler, which enables only the
        ' circle group.
        CircleOpen.Checked = True
        SetSelectDatas()

        ' Switches to the second tab before clearing the document, drawing the shape and zooming
        ' to fit it.
        SelectPanel.SelectedIndex = 1
        DrawBox.BaseControl.Focus()

        DrawBox.BaseControl.ActiveDocument.[New]()
        NowShape.Shape.DrawMe(DrawBox)
        DrawBox.BaseControl.ActiveDocument.ZoomAll()
    End Sub
    Private Sub ShowProperty(ByVal B As Boolean)
        ' Walks up from the property grid to its SplitterPanel, then to the owning SplitContainer.
        ' B = False collapses Panel1 and B = True shows it.
        Dim c As System.Windows.Forms.SplitterPanel = DrawBox.vdGrid.Parent
        Dim vdps As System.Windows.Forms.SplitContainer = CType(c.GetContainerControl, SplitContainer)
        vdps.Panel1Collapsed = Not B
    End Sub
    Private Sub SetLanguage()
        MyBevelPanel.SetLanguage()
        ' Every caption comes from MyLanguage group 7, 3, with a fixed index per control.
        Me.Text = MyLanguage.GetString(7, 3, 0)
        SelectPanel.TabPages(0).Text = MyLanguage.GetString(7, 3, 1)
        SelectPanel.TabPages(1).Text = MyLanguage.GetString(7, 3, 2)
        SelectPanel.TabPages(2).Text = MyLanguage.GetString(7, 3, 3)

        Me.BaseData.Text = MyLanguage.GetString(7, 3, 4)
        Me.PipeOutDiameterStr.Text = MyLanguage.GetString(7, 3, 5)
        Me.PipeThicknessStr.Text = MyLanguage.GetString(7, 3, 6)
        Me.DisWithSPStr.Text = MyLanguage.GetString(7, 3, 7)
        Me.RotationStr.Text = MyLanguage.GetString(7, 3, 8)
        OffsetStr.Text = MyLanguage.GetString(7, 3, 9)
        Me.NoteStr.Text = MyLanguage.GetString(7, 3, 10)

        Me.OK_Button.Text = MyLanguage.GetString(7, 3, 15)
        Me.Cancel_Button.Text = MyLanguage.GetString(7, 3, 16)

        Me.TypeSelectStr.Text = MyLanguage.GetString(7, 3, 20)
        CircleOpen.Text = MyLanguage.GetString(7, 3, 21)
        RectangleOpen.Text = MyLanguage.GetString(7, 3, 22)
        FromFileOpen.Text = MyLanguage.GetString(7, 3, 23)

        CircleBox.Text = MyLanguage.GetString(7, 3, 24)
        Circle_Cp_X_Str.Text = MyLanguage.GetString(7, 3, 25)
        Circle_Cp_Y_Str.Text = MyLanguage.GetString(7, 3, 26)
        Circle_R_Str.Text = MyLanguage.GetString(7, 3, 27)

        FileBox.Text = MyLanguage.GetString(7, 3, 28)
        FileNameStr.Text = MyLanguage.GetString(7, 3, 29)

        RectangleBox.Text = MyLanguage.GetString(7, 3, 30)
        Rect_Cp_X_Str.Text = MyLanguage.GetString(7, 3, 31)
        Rect_Cp_Y_Str.Text = MyLanguage.GetString(7, 3, 32)
        Rect_L_Str.Text = MyLanguage.GetString(7, 3, 33)
        Rect_W_Str.Text = MyLanguage.GetString(7, 3, 34)
        WithArc.Text = MyLanguage.GetString(7, 3, 35)
        Rect_Arc_R_Str.Text = MyLanguage.GetString(7, 3, 36)
        UpdateShape.Text = MyLanguage.GetString(7, 3, 37)

    End Sub
    ''' <summary>
    ''' Refills the circle and rectangle lists with 0 to 50 in steps of 5 (11 entries). It then
    ''' resets the defaults: a circle of radius 25 at the origin, and a 50 by 50 rectangle with
    ''' corner radius 5.
    ''' </summary>
    Public Sub SetSelectDatas()
        Circle_Cp_X.Items.Clear()
        Circle_Cp_Y.Items.Clear()
        Circle_R.Items.Clear()
        Rect_Cp_X.Items.Clear()
        Rect_Cp_Y.Items.Clear()
        Rect_L.Items.Clear()
        Rect_W.Items.Clear()

        ' Checking WithArc fires WithArc_CheckedChanged, which enables the corner radius fields.
        WithArc.Checked = True
        Rect_Arc_R.Items.Clear()

        Dim Tis As Double = 0
        Do While Tis <= 50
            Circle_Cp_X.Items.Add(Tis.ToString)
            Circle_Cp_Y.Items.Add(Tis.ToString)
            Circle_R.Items.Add(Tis.ToString)
            Rect_Cp_X.Items.Add(Tis.ToString)
            Rect_Cp_Y.Items.Add(Tis.ToString)
            Rect_L.Items.Add(Tis.ToString)
            Rect_W.Items.Add(Tis.ToString)
            Tis += 5
        Loop
        Circle_Cp_X.Text = CStr(0)
        Circle_Cp_Y.Text = CStr(0)
        Circle_R.Text = CStr(25)
        Rect_Cp_X.Text = CStr(0)
        Rect_Cp_Y.Text = CStr(0)
        Rect_L.Text = CStr(50)
        Rect_W.Text = CStr(50)
        Rect_Arc_R.Text = CStr(5)

    End Sub

    ''' <summary>
    ''' All three radio handlers share one body, so every change leaves exactly the group of the
    ''' checked option enabled. A switch raises two events, and both give the same final state.
    ''' </summary>
    Private Sub CircleOpen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CircleOpen.CheckedChanged
        CircleBox.Enabled = CircleOpen.Checked
        RectangleBox.Enabled = RectangleOpen.Checked
        FileBox.Enabled = FromFileOpen.Checked
    End Sub

    Private Sub RectangleOpen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RectangleOpen.CheckedChanged
        CircleBox.Enabled = CircleOpen.Checked
        RectangleBox.Enabled = RectangleOpen.Checked
        FileBox.Enabled = FromFileOpen.Checked
    End Sub

    Private Sub FromFileOpen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FromFileOpen.CheckedChanged
        CircleBox.Enabled = CircleOpen.Checked
        RectangleBox.Enabled = RectangleOpen.Checked
        FileBox.Enabled = FromFileOpen.Checked
    End Sub

    Private Sub WithArc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WithArc.CheckedChanged
        Rect_Arc_R.Enabled = WithArc.Checked
        Rect_Arc_R_Str.Enabled = WithArc.Checked
    End Sub

    Private Sub DisWithSP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DisWithSP.KeyPress
        ' Keeps only digits, minus, dot and backspace, and e.Handled drops any other key. Pasted
        ' text and repeated dots still get through, and Val later reads only the leading number,
        ' so "1.2.3" becomes 1.2.
        Dim vali$ = "-0123456789." & vbBack
        If vali$.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True

            Exit Sub
        End If
    End Sub


    Private Sub DisWithSP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DisWithSP.LostFocus
        ' Val returns 0 for text with no leading number and always expects a dot as the decimal
        ' sign, whatever the culture.
        NowShape.DisWithStart = Val(DisWithSP.Text)
    End Sub

    Private Sub OutDiameter_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles OutDiameter.KeyPress
        ' Unlike the distance, rotation and offset fields, this one does not accept a minus sign.
        Dim vali$ = "0123456789." & vbBack
        If vali$.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True

            Exit Sub
        End If
    End Sub

    Private Sub Thickness_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Thickness.KeyPress
        Dim vali$ = "0123456789." & vbBack
        If vali$.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True

            Exit Sub
        End If
    End Sub

    Private Sub Rotation_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Rotation.KeyPress
        Dim vali$ = "-0123456789." & vbBack
        If vali$.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True

            Exit Sub
        End If
    End Sub

    Private Sub Offset_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Offset.KeyPress
        Dim vali$ = "-0123456789." & vbBack
        If vali$.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True

            Exit Sub
        End If
    End Sub

    Private Sub UpdateShape_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateShape.Click
        ' Inputs below the limits (circle radius under 1, rectangle side under 2) leave
        ' NowShape.Shape unchanged, but the old shape is still redrawn below.
        If CircleOpen.Checked Then
            If Val(Circle_R.Text) >= 1 Then
                NowShape.SetCircleForOpen(Val(Circle_Cp_X.Text), Val(Circle_Cp_Y.Text), Val(Circle_R.Text))
            End If
        ElseIf RectangleOpen.Checked Then
            If Val(Rect_L.Text) >= 2 And Val(Rect_W.Text) >= 2 Then
                If WithArc.Checked Then
                    ' Only this branch passes the corner radius. With WithArc unchecked the value
                    ' in Rect_Arc_R is ignored.
                    NowShape.SetRectangleWithArcForOpen(Val(Rect_Cp_X.Text), _
                    Val(Rect_Cp_Y.Text), Val(Rect_L.Text), Val(Rect_W.Text), Val(Rect_Arc_R.Text))
                Else
                    NowShape.SetRectangleForOpen(Val(Rect_Cp_X.Text), _
                    Val(Rect_Cp_Y.Text), Val(Rect_L.Text), Val(Rect_W.Text))
                End If
            End If
        Else
            ' A missing file opens the picker. If the picker is cancelled the file still does not
            ' exist and the shape stays as it was.
            If Not System.IO.File.Exists(FileName.Text) Then
                SelectPath_Click(sender, e)
            End If
            If System.IO.File.Exists(FileName.Text) Then
                ' GetPolylineByFile loads the file into DrawBox itself and clears it afterwards,
                ' so the redraw below shows only the new outline.
                NowShape.Shape = GetPolylineByFile()
            End If
        End If
        SelectPanel.SelectedIndex = 1
        ' The drawing is rebuilt from scratch each time: clear, draw, focus, fit and a full
        ' redraw.
        DrawBox.BaseControl.ActiveDocument.[New]()
        NowShape.Shape.DrawMe(DrawBox)
        DrawBox.BaseControl.Focus()
        DrawBox.BaseControl.ActiveDocument.ZoomAll()
        DrawBox.BaseControl.ActiveDocument.Redraw(True)
    End Sub

    Private Sub OutDiameter_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles OutDiameter.LostFocus
        NowShape.OutDiameter = Val(Me.OutDiameter.Text)
    End Sub

    Private Sub Thickness_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Thickness.LostFocus
        NowShape.Thickness = Val(Me.Thickness.Text)
    End Sub

    Private Sub Rotation_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rotation.LostFocus
        ' The field holds degrees, and Ator converts them for storage, the reverse of the Rtoa
        ' display in Load.
        NowShape.Rotation = Ator(Val(Me.Rotation.Text))
    End Sub

    Private Sub Offset_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Offset.LostFocus
        NowShape.OffsetDis = Val(Me.Offset.Text)
    End Sub

    Private Sub Note_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Note.LostFocus
        NowShape.Note = Note.Text
    End Sub

    Private Sub SelectPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectPath.Click
        OpenDrawingDialog.Filter = "Drawing Files (*.dwg)|*.dwg|Drawing Files (*.dxf)|*.dxf|All Files (*.*)|*.*"
        OpenDrawingDialog.CheckFileExists = True
        OpenDrawingDialog.CheckPathExists = True
        OpenDrawingDialog.Multiselect = False
        ' Allows one existing file only, in DWG, DXF or any format the drawing control can open.
        OpenDrawingDialog.ReadOnlyChecked = True

        If OpenDrawingDialog.ShowDialog() = DialogResult.OK Then
            FileName.Text = OpenDrawingDialog.FileName
        End If
    End Sub

    ''' <summary>
    ''' Opens the file in DrawBox's active document and collects shapes from its active layout, then
    ''' clears the document. A circle or a closed polyline is returned as soon as the second pass
    ''' reaches it. Otherwise the open pieces are chained onto the first one. The result is always
    ''' marked closed, so a missing file or an empty drawing gives an empty closed xPolyline.
    ''' </summary>
    Public Function GetPolylineByFile() As xPolyline
        Dim gpolyline As New xPolyline
        Dim shapelist As New ArrayList

        Dim polyline As New xPolyline
        Dim arc As New xArc(0, 0, 0, 0, 0)
        Dim line As New xLine(0, 0, 0, 0)
        Dim circle As New xCircle(0, 0, 0)
        Dim gshape As xShape

        Dim Qentity As ArrayList = New ArrayList
        Dim Allshapelist As ArrayList = New ArrayList

        Dim center(2) As Double
        Dim startv(2) As Double
        Dim normal(2) As Double
        Dim j As Long
        Dim PointsList As New ArrayList
        Dim BulgesList As New ArrayList
        Dim i As Long
        Dim vcount As Long

        'vector shape define
        Dim varc As vdArc
        Dim vcircle As vdCircle
        Dim vline As vdLine
        Dim vpolyline As vdPolyline
        Dim vVertex As Vertex
        'end
        If System.IO.File.Exists(FileName.Text) Then
            SelectPanel.SelectedIndex = 1
            DrawBox.Focus()
            DrawBox.BaseControl.Focus()

            DrawBox.BaseControl.ActiveDocument.Document.Open(FileName.Text)

            Dim ecount As Long = DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.Count
            For i = 0 To ecount - 1
                ' Matches the exact runtime type name, so any other entity type or subclass is
                ' skipped.
                Select Case DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.Item(CInt(i)).GetType.Name
                    Case "vdArc"
                        varc = DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.Item(CInt(i))
                        gshape = New xArc(varc.Center.X, varc.Center.Y, varc.Radius, varc.StartAngle, varc.EndAngle)
                        shapelist.Add(gshape)
                    Case "vdCircle"
                        vcircle = DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.Item(CInt(i))
                        gshape = New xCircle(vcircle.Center.X, vcircle.Center.Y, vcircle.Radius)
                        shapelist.Add(gshape)
                    Case "vdLine"
                        vline = DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.Item(CInt(i))
                        gshape = New xLine(vline.StartPoint.X, vline.StartPoint.Y, vline.EndPoint.X, vline.EndPoint.Y)
                        shapelist.Add(gshape)
                    Case "vdPolyline"
                        vpolyline = DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.Item(CInt(i))
                        vcount = vpolyline.VertexList.Count
                        ' Polylines with no vertices are ignored. Each vertex gives one point and
                        ' its bulge, so the two lists stay the same length.
                        If vcount > 0 Then
                            PointsList = New ArrayList
                            BulgesList = New ArrayList
                            For j = 0 To vcount - 1
                                vVertex = vpolyline.VertexList(CInt(j))
                                PointsList.Add(New xPoint(vVertex.X, vVertex.Y, vVertex.Z))
                                BulgesList.Add(vVertex.Bulge)
                            Next
                            gshape = New xPolyline(PointsList, BulgesList, 0, False)
                            shapelist.Add(gshape)
                        End If
                End Select
            Next
            ' Clears the imported drawing from the preview before the shapes are converted.
            DrawBox.BaseControl.ActiveDocument.[New]()
            Allshapelist.Clear()
            For Each gshape In shapelist
                ' ShapeType is compared case-insensitively through UCase on both sides.
                Select Case UCase(gshape.ShapeType)
                    Case UCase("Arc")
                        arc = gshape
                        Allshapelist.Add(arc.ToPolyline)
                    Case UCase("Line")
                        line = gshape
                        Allshapelist.Add(line.ToPolyline)
                    Case UCase("Circle")
                        circle = gshape
                        gpolyline = circle.ToPolyline
                        Allshapelist.Add(gpolyline)
                        ' The first circle ends the search, and pieces collected before it are
                        ' dropped.
                        Return gpolyline
                    Case UCase("Polyline")
                        polyline = gshape
                        Allshapelist.Add(gshape)
                        ' Open polylines are kept in order with the arcs and lines for the joining
                        ' step below.
                        If polyline.Closed Then
                            Return polyline
                        End If
                End Select
            Next
            If Allshapelist.Count > 0 Then
                ' The first collected piece seeds the outline and is taken out of the pool.
                gpolyline = CType(Allshapelist.Item(0), xPolyline)
                Allshapelist.RemoveAt(0)
                If Allshapelist.Count > 0 Then
                    Dim Shapeadded As Boolean = True
                    ' Each pass tries every remaining piece and stops after a pass that adds none.
                    ' For example, with seed A and pool C, B, where C fits only after B, the first
                    ' pass adds B and the second adds C. Pieces that never connect are left out.
                    Do While Shapeadded
                        Shapeadded = False
                        If Allshapelist.Count > 0 Then
                            Qentity = New ArrayList
                            For Each polyline In Allshapelist
                                ' AndAlso skips AddaPolylinetoMe once gpolyline already reports
                                ' closed. A piece counts as added only when both results are true.
                                If Not gpolyline.ReConfirmClosed() AndAlso gpolyline.AddaPolylinetoMe(polyline) Then
                                    Shapeadded = True
                                    Qentity.Add(polyline)
                                End If
                            Next
                            ' Added pieces are removed only after the pass, because changing an
                            ' ArrayList during For Each over it throws.
                            For Each polyline In Qentity
                                Allshapelist.Remove(polyline)
                            Next
                        End If
                    Loop
                End If
            End If
        End If
        ' Closed is forced even when the pieces did not meet, and also on the empty result.
        gpolyline.Closed = True
        Return gpolyline
    End Function

    Private Sub MyBevelPanel_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBevelPanel.LostFocus
        ' The bevel is written back only when the panel loses focus.
        NowShape.Bevel = MyBevelPanel.NowBevel
    End Sub
    Private Sub MyBevelPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBevelPanel.Load

    End Sub

    Private Sub SelectPanel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectPanel.SelectedIndexChanged
        Try
            ' Only the third tab triggers recognition. It presets the input fields from the
            ' current outline and leaves NowShape unchanged.
            If SelectPanel.SelectedIndex = 2 Then
                If NowShape.Shape.Points.Count = 3 Then
                    ' A bulge of ±1 is a half circle, so two of them over three points form a full
                    ' circle. The first two points are then opposite ends of a diameter, and for
                    ' example points 50 apart give radius 25.
                    If Math.Abs(NowShape.Shape.Bulges(0)) = 1 And Math.Abs(NowShape.Shape.Bulges(1)) = 1 Then
                        Dim Pstart As xPoint = CType(NowShape.Shape.Points(0), xPoint)
                        Dim PPend As xPoint = CType(NowShape.Shape.Points(1), xPoint)
                        CircleOpen.Checked = True
                        Circle_R.Text = CStr(Math.Abs(Pstart.Distance(PPend)) / 2)
                    End If
                ElseIf NowShape.Shape.Points.Count = 5 Then
                    Dim P0 As xPoint = CType(NowShape.Shape.Points(0), xPoint)
                    Dim P1 As xPoint = CType(NowShape.Shape.Points(1), xPoint)
                    Dim P2 As xPoint = CType(NowShape.Shape.Points(2), xPoint)
                    Dim P3 As xPoint = CType(NowShape.Shape.Points(3), xPoint)
                    ' Checks for an axis-aligned four-sided loop. With P0 (0,0), P1 (50,0), P2
                    ' (50,30) and P3 (0,30), the length is 50 and the width is 30. The centre
                    ' fields are not filled.
                    If P0.Y = P1.Y And P1.X = P2.X And P2.Y = P3.Y And P3.X = P0.X Then
                        RectangleOpen.Checked = True
                        WithArc.Checked = False
                        Rect_L.Text = CStr(Math.Abs(P2.X - P0.X))
                        Rect_W.Text = CStr(Math.Abs(P2.Y - P1.Y))
                    End If
                ElseIf NowShape.Shape.Points.Count = 9 Then
                    Dim P0 As xPoint = CType(NowShape.Shape.Points(0), xPoint)
                    Dim P1 As xPoint = CType(NowShape.Shape.Points(1), xPoint)
                    Dim P2 As xPoint = CType(NowShape.Shape.Points(2), xPoint)
                    Dim P3 As xPoint = CType(NowShape.Shape.Points(3), xPoint)
                    Dim P4 As xPoint = CType(NowShape.Shape.Points(4), xPoint)
                    Dim P5 As xPoint = CType(NowShape.Shape.Points(5), xPoint)
                    Dim P6 As xPoint = CType(NowShape.Shape.Points(6), xPoint)
                    Dim P7 As xPoint = CType(NowShape.Shape.Points(7), xPoint)
                    Dim b0 As Double = CType(NowShape.Shape.Bulges(0), Double)
                    Dim b1 As Double = CType(NowShape.Shape.Bulges(1), Double)
                    Dim b2 As Double = CType(NowShape.Shape.Bulges(2), Double)
                    Dim b3 As Double = CType(NowShape.Shape.Bulges(3), Double)
                    Dim b4 As Double = CType(NowShape.Shape.Bulges(4), Double)

                    'b0=0,b2=0,b1=-0.414214,b3=0.414214,b4=0
                    If P0.Y = P1.Y And P3.X = P2.X And P5.Y = P4.Y And P7.X = P6.X Then
                        ' The bulges must equal 0.414214 exactly, the rounded tangent of 22.5
                        ' degrees that marks a quarter-circle arc, so values that differ only
                        ' slightly fail the match.
                        If b0 = 0 And b2 = 0 And b4 = 0 And Math.Abs(b1) = 0.414214 And Math.Abs(b3) = 0.414214 Then
                            RectangleOpen.Checked = True
                            WithArc.Checked = True
                            Rect_L.Text = CStr(Math.Abs(P2.X - P7.X))
                            Rect_W.Text = CStr(Math.Abs(P4.Y - P1.Y))
                            ' The corner radius is read as the vertical rise of the first arc,
                            ' from P1 to P2.
                            Rect_Arc_R.Text = CStr(Math.Abs(P2.Y - P1.Y))
                        End If
                    End If
                Else
                    ' Any other point count selects the file option without changing the file
                    ' name.
                    FromFileOpen.Checked = True
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
