''' <summary>
''' Dialog that loads a pipe definition or an existing G-code file, draws its cutting lines in the
''' VectorDraw control, writes G-code and animates a torch moving over the pipe. GCTS holds the
''' persisted settings: the settings handlers copy changed control values into it, mirror them onto
''' PCode and call SaveMe, while ReDrawAll rebuilds the drawing from PCode.Pipe. Saving runs
''' PCode.GetGcode, then optionally shows a report and runs ModeCut, which turns PCode.CuttingNums
''' into an interpolated trace, draws that trace into a block and steps block inserts along it.
''' ReadAndShowGcode parses a G-code file into the same point-list form and hands it to
''' ShowGcodeModeCut, which animates it the same way. Pressing Escape sets ExitModeCut, and the
''' animation loops check it after each DoEvents to stop early.
''' </summary>
Public Class PipeGcodeDialog

    ''' <summary>
    ''' Layer collection returned by General.CreateLayers; it is replaced each time the drawing or
    ''' the trace block is rebuilt.
    ''' </summary>
    Private Layers As New ArrayList
    ''' <summary>
    ''' Generator state shared by all handlers: it holds the loaded Pipe, the G-code type, the lead
    ''' lengths and the GoBackBP/ShowReport/ModeCut flags, and GetGcode, Reports and CuttingNums are
    ''' read from it after a save.
    ''' </summary>
    Public PCode As New xGcode
    ''' <summary>
    ''' Persisted dialog settings; handlers compare control values against it, write only the ones
    ''' that changed and call SaveMe, so the next opening starts from the same values.
    ''' </summary>
    Private GCTS As New GcodeDialogSetting
    ''' <summary>
    ''' Cancel flag for the torch animations: Escape sets it, and it is cleared at the start of each
    ''' animation and again when a loop acts on it.
    ''' </summary>
    Private ExitModeCut As Boolean = False
    ''' <summary>
    ''' Escape reaches this handler during an animation because those loops call
    ''' Application.DoEvents between frames and poll the flag right after.
    ''' </summary>
    Private Sub PipeGcodeDialog_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyValue = Keys.Escape Then
            ExitModeCut = True
        End If
    End Sub

    ''' <summary>
    ''' Order matters here: settings go into the controls first, and the G-code type file is loaded
    ''' into PCode before FillShapes and ReDrawAll, because DrawCuttingLines is given PCode.GCType.
    ''' </summary>
    Private Sub PipeGcodeDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetLanguage()
        LeadInAndOutEdit.LeadInON = GCTS.LeadInONOFF
        LeadInAndOutEdit.LeadInLength = GCTS.LeadInLen
        LeadInAndOutEdit.LeadOutON = GCTS.LeadOutONOFF
        LeadInAndOutEdit.LeadOutLength = GCTS.LeadOutLen
        ' Checked-list slots are fixed: 0 = GoBackBP, 1 = ModeCut, 2 = ShowReport;
        ' CutSettingBox_SelectedIndexChanged reads the same indexes, and SetLanguage has already
        ' created the three items.
        Me.CutSettingBox.SetItemChecked(0, GCTS.GoBackBP)
        Me.CutSettingBox.SetItemChecked(1, GCTS.ModeCut)
        Me.CutSettingBox.SetItemChecked(2, GCTS.ShowReport)
        Me.GcodeTypeList.Items.Clear()
        For Each tmpstr As String In GCTS.GcodeTypes
            Me.GcodeTypeList.Items.Add(tmpstr)
        Next
        ' Setting SelectedIndex raises GcodeTypeList_SelectedIndexChanged, but the stored number
        ' already equals the index, so that handler does nothing and the type is loaded a few
        ' lines below.
        GcodeTypeList.SelectedIndex = GCTS.SelectGcodeTypeNum
        Me.KerfWidth.Items.Clear()
        Dim tmpval As Double = 0.0
        ' Fills the kerf choices 0.0, 0.5 … 5.0, eleven entries; 0.5 is exact in binary, so the
        ' running sum reaches 5.0 exactly and the last value is included.
        Do While tmpval <= 5.0
            Me.KerfWidth.Items.Add(tmpval.ToString)
            tmpval = tmpval + 0.5
        Loop
        ' Text is set directly, so a stored kerf that is not a multiple of 0.5 still shows as
        ' stored.
        Me.KerfWidth.Text = GCTS.KerfWidth.ToString
        Dim tmpGCtype As New xGcodeType
        ' Writes the list index back so that SelectGcodeType names the same entry the list shows.
        GCTS.SelectGcodeTypeNum = GcodeTypeList.SelectedIndex
        tmpGCtype.GetDataFromFile(GCTS.SelectGcodeType)
        PCode.GCType = tmpGCtype
        PCode.GoBackBP = Me.GCTS.GoBackBP
        PCode.ShowReport = Me.GCTS.ShowReport
        PCode.ModeCut = Me.GCTS.ModeCut
        ' Applies VectorDraw's View3D_VISW view command to the active document before anything is
        ' drawn; endpoint snapping is switched on at the end.
        VectorDraw.Professional.ActionUtilities.vdCommandAction.View3D_VISW(DrawBox.BaseControl.ActiveDocument)
        FillShapes()
        ReDrawAll(True)
        ' Property panel visibility follows the check state of the main window's ShowPropertyMenu.
        ShowProperty(Main.ShowPropertyMenu.Checked)
        DrawBox.BaseControl.ActiveDocument.osnapMode = VectorDraw.Geometry.OsnapMode.END
    End Sub
    ''' <summary>
    ''' Fills all captions from MyLanguage; the three CutSettingBox items are re-added in the order
    ''' that Load and the check handler address by index, so reordering them would swap the flags,
    ''' and this must run before Load calls SetItemChecked.
    ''' </summary>
    Private Sub SetLanguage()
        Me.Text = MyLanguage.GetString(10, 0, 0)
        Me.ShapesBox.Text = MyLanguage.GetString(10, 1, 1)
        Me.ReadPipe.Text = MyLanguage.GetString(10, 2, 1)
        Me.SaveGcode.Text = MyLanguage.GetString(10, 2, 2)
        Me.ShowGcode.Text = MyLanguage.GetString(10, 2, 3)
        Me.KerfWidthStr.Text = MyLanguage.GetString(10, 3, 0)
        LeadInAndOutEdit.SetLanguage()
        Me.CutSettingBox.Items.Clear()
        Me.CutSettingBox.Items.Add(MyLanguage.GetString(10, 4, 1))
        Me.CutSettingBox.Items.Add(MyLanguage.GetString(10, 4, 2))
        Me.CutSettingBox.Items.Add(MyLanguage.GetString(10, 4, 3))
        Me.GcodeTypeBox.Text = MyLanguage.GetString(10, 5, 0)
    End Sub
    ''' <summary>
    ''' Shows or hides the property grid by collapsing Panel1 of the SplitContainer that hosts
    ''' DrawBox.vdGrid; B = False collapses it.
    ''' </summary>
    Public Sub ShowProperty(ByVal B As Boolean)
        Dim splt As SplitterPanel = DrawBox.vdGrid.Parent
        Dim spcon As SplitContainer = splt.GetContainerControl
        spcon.Panel1Collapsed = Not B
    End Sub
    ''' <summary>
    ''' Runs when focus leaves the lead editor: all four lead values are synced into GCTS, then the
    ''' effective lengths are derived for PCode.
    ''' </summary>
    Private Sub LeadInAndOutEdit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LeadInAndOutEdit.Leave
        Dim tmpval As Boolean = False
        If Me.GCTS.LeadInONOFF <> LeadInAndOutEdit.LeadInON Then
            Me.GCTS.LeadInONOFF = LeadInAndOutEdit.LeadInON
            tmpval = True
        End If
        If Me.GCTS.LeadInLen <> LeadInAndOutEdit.LeadInLength Then
            Me.GCTS.LeadInLen = LeadInAndOutEdit.LeadInLength
            tmpval = True
        End If
        If Me.GCTS.LeadOutONOFF <> LeadInAndOutEdit.LeadOutON Then
            Me.GCTS.LeadOutONOFF = LeadInAndOutEdit.LeadOutON
            tmpval = True
        End If
        If Me.GCTS.LeadOutLen <> LeadInAndOutEdit.LeadOutLength Then
            Me.GCTS.LeadOutLen = LeadInAndOutEdit.LeadOutLength
            tmpval = True
        End If

        ' PCode gets 0 when a lead is switched off, so with lead-in off and LeadInLen 5 no lead-in
        ' is generated while the stored 5 is kept for when it is switched back on.
        If Me.GCTS.LeadInONOFF Then
            Me.PCode.LeadInLen = Me.GCTS.LeadInLen
        Else
            Me.PCode.LeadInLen = 0.0
        End If
        If Me.GCTS.LeadOutONOFF Then
            Me.PCode.LeadOutLen = Me.GCTS.LeadOutLen
        Else
            Me.PCode.LeadOutLen = 0.0
        End If

        ' Redraw and SaveMe happen only when a value changed, so tabbing through the editor
        ' without edits leaves the drawing and the settings alone.
        If tmpval Then
            Me.ReDrawAll()
            Me.GCTS.SaveMe()
        End If
    End Sub

    ''' <summary>
    ''' Re-reads all three check states instead of only the changed row, writes the differing ones
    ''' to GCTS, and then mirrors them onto PCode.
    ''' </summary>
    Private Sub CutSettingBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CutSettingBox.SelectedIndexChanged
        Dim tmpval As Boolean = False
        If Me.GCTS.GoBackBP <> Me.CutSettingBox.GetItemChecked(0) Then
            Me.GCTS.GoBackBP = Me.CutSettingBox.GetItemChecked(0)
            tmpval = True
        End If
        If Me.GCTS.ModeCut <> Me.CutSettingBox.GetItemChecked(1) Then
            Me.GCTS.ModeCut = Me.CutSettingBox.GetItemChecked(1)
            tmpval = True
        End If
        If Me.GCTS.ShowReport <> Me.CutSettingBox.GetItemChecked(2) Then
            Me.GCTS.ShowReport = Me.CutSettingBox.GetItemChecked(2)
            tmpval = True
        End If
        ' PCode flags are refreshed unconditionally so they match GCTS even when nothing changed.
        Me.PCode.GoBackBP = Me.GCTS.GoBackBP
        Me.PCode.ShowReport = Me.GCTS.ShowReport
        Me.PCode.ModeCut = Me.GCTS.ModeCut
        If tmpval Then
            Me.GCTS.SaveMe()
        End If
    End Sub


    ''' <summary>
    ''' Guard skips the reload when the index already matches GCTS, which is the case when Load or
    ''' SaveGcode_Click set the index in code after updating GCTS.
    ''' </summary>
    Private Sub GcodeTypeList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GcodeTypeList.SelectedIndexChanged
        If Me.GCTS.SelectGcodeTypeNum <> GcodeTypeList.SelectedIndex Then
            Dim tmpGCtype As New xGcodeType
            Me.GCTS.SelectGcodeTypeNum = GcodeTypeList.SelectedIndex
            ' A fresh xGcodeType is filled from the selected type's file and replaces
            ' PCode.GCType, and the cutting lines are then redrawn with it.
            tmpGCtype.GetDataFromFile(Me.GCTS.SelectGcodeType)
            Me.PCode.GCType = tmpGCtype
            Me.ReDrawAll()
            Me.GCTS.SaveMe()
        End If
    End Sub


    ''' <summary>
    ''' After reading, the shape list is refilled and the view redrawn with zoom-to-extents; this
    ''' also runs when ReadPipeFile returns False, so the list then reflects whatever PCode.Pipe
    ''' already held.
    ''' </summary>
    Private Sub ReadPipe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReadPipe.Click
        Dim DoingDialog As New OpenFileDialog
        Dim tmpPipe As New xPipe("Pipe1", 1, 114.3, 5.0, 1000.0, "Q235-A", 1, "")


        DoingDialog.Filter = MyLanguage.GetString(10, 6, 1)
        DoingDialog.Title = MyLanguage.GetString(10, 6, 2)
        DoingDialog.CheckFileExists = True
        DoingDialog.Multiselect = False

        If DoingDialog.ShowDialog(Me) = DialogResult.OK Then
            Dim FileName As String = DoingDialog.FileName
            ReadPipeFile(FileName)
            FillShapes()
            ReDrawAll(True)
        End If
    End Sub
    ''' <summary>
    ''' Loads FileName into PCode.Pipe, choosing the parser by extension, compared
    ''' case-insensitively through UCase. Returns True once the file exists and ReadFile gives at
    ''' least one line; otherwise it returns False and PCode.Pipe is left as it was.
    ''' </summary>
    Public Function ReadPipeFile(ByVal FileName As String) As Boolean
        Dim IsSuccess As Boolean = False
        Dim tmpPipe As New xPipe("Pipe1", 1, 114.3, 5.0, 1000.0, "Q235-A", 1, "")
        If System.IO.File.Exists(FileName) Then
            Dim tmps As ArrayList
            Dim fi As System.IO.FileInfo
            tmps = New ArrayList
            tmps = ReadFile(FileName)
            fi = New System.IO.FileInfo(FileName)
            If tmps.Count > 0 Then
                If UCase(fi.Extension) = ".PIPE" Then
                    tmpPipe = New xPipe("Pipe1", 1, 114.3, 5.0, 1000.0, "Q235-A", 1, "")
                    tmpPipe.FromStrings(tmps)
                    ' On Yes, an xPipeInsert built on the parsed pipe runs DownToBottom(10.0), the
                    ' negated DisWithSP is shown to the user, and the insert's shapes replace the
                    ' ones read from the file.
                    If MsgBox(MyLanguage.GetString(10, 9, 1), MsgBoxStyle.YesNo, MyLanguage.GetString(10, 9, 0)) = MsgBoxResult.Yes Then
                        Dim tmpPipeIns As New xPipeInsert
                        tmpPipeIns.BasePipe = tmpPipe
                        tmpPipeIns.DownToBottom(10.0)
                        MsgBox(MyLanguage.GetString(10, 9, 6) + (tmpPipeIns.DisWithSP * -1).ToString + MyLanguage.GetString(10, 9, 7), MsgBoxStyle.Information, MyLanguage.GetString(10, 9, 5))
                        tmpPipe.Shapes = tmpPipeIns.Shapes
                    End If
                ElseIf UCase(fi.Extension) = ".SPNT" Then
                    ' Point files go through xPipeMaterial, and its ToPipe result becomes the
                    ' pipe.
                    Dim tmpPipeMat As New xPipeMaterial(114.3, 5.0, 12000, "Q235-A", 1, "")
                    tmpPipeMat.FromStrings(tmps)
                    tmpPipe = tmpPipeMat.ToPipe
                End If
                ' Reached for any non-empty file, so a file with an unrecognised extension
                ' installs the default pipe built above.
                Me.PCode.Pipe = tmpPipe
                IsSuccess = True
            End If
        Else
            IsSuccess = False
        End If

        Return IsSuccess

    End Function
    ''' <summary>
    ''' Rebuilds ShapeList from PCode.Pipe.Shapes, one row per shape, checked from IsSaveGcode; row
    ''' index equals shape index, which SaveGcode_Click and ShapeList_SelectedIndexChanged_1 rely
    ''' on.
    ''' </summary>
    Private Sub FillShapes()
        ' Serves only as the loop variable; its initial value is overwritten by the For Each.
        Dim tmpShape As New xPipeShape(114.3, 5.0, Math.PI / 2, 0)
        Dim cnt As Int64 = 0
        Me.ShapeList.Items.Clear()
        For Each tmpShape In Me.PCode.Pipe.Shapes
            ShapeList.Items.Add(tmpShape.ToString)
            ' cnt is the index of the row just added, so the check state lands on the matching
            ' row.
            ShapeList.SetItemChecked(cnt, tmpShape.IsSaveGcode)

            cnt += 1

        Next
    End Sub
    ''' <summary>
    ''' Clears the active layout and redraws the pipe's cutting lines with the current G-code type
    ''' and lead lengths; IsZoomAll also fits the view. Any exception ends the method silently,
    ''' leaving whatever was drawn so far.
    ''' </summary>
    Private Sub ReDrawAll(Optional ByVal IsZoomAll As Boolean = False)
        Dim tmpLeadIn As Double
        Dim tmpLeadOut As Double
        Try
            ' Lead lengths become 0 when switched off, as in LeadInAndOutEdit_Leave, and are also
            ' written to PCode so later G-code generation uses the same values as the drawing.
            If GCTS.LeadInONOFF Then
                tmpLeadIn = GCTS.LeadInLen
            Else
                tmpLeadIn = 0.0
            End If
            If GCTS.LeadOutONOFF Then
                tmpLeadOut = GCTS.LeadOutLen
            Else
                tmpLeadOut = 0.0
            End If
            DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.RemoveAll()
            ' Layers are recreated after the clear so that DrawCuttingLines draws into a fresh
            ' set.
            Layers = General.CreateLayers(DrawBox)
            Me.PCode.LeadInLen = tmpLeadIn
            Me.PCode.LeadOutLen = tmpLeadOut
            PCode.Pipe.DrawCuttingLines(DrawBox, PCode.GCType, tmpLeadIn, tmpLeadOut)
            DrawBox.BaseControl.Focus()
            If IsZoomAll Then
                DrawBox.BaseControl.ActiveDocument.ZoomAll()
            End If
            DrawBox.BaseControl.ActiveDocument.Redraw(True)
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Saves G-code: it checks the shape rows, lets CreateGcodeSetting adjust GCTS, writes the
    ''' file, and then optionally shows the report and the cutting simulation.
    ''' </summary>
    Public Sub SaveGcode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveGcode.Click
        Dim NoSave As New ArrayList
        Dim cnt As Int64 = Me.ShapeList.Items.Count
        ' Collects the indexes of unchecked rows; with 5 rows and rows 1 and 3 unchecked, NoSave
        ' holds 2 entries and the user is asked to confirm skipping 2 shapes.
        For i As Int64 = 0 To cnt - 1
            Dim tmpShapeCheck As Boolean = ShapeList.GetItemChecked(i)
            If tmpShapeCheck = False Then
                NoSave.Add(i)
            End If
        Next
        If NoSave.Count > 0 Then
            ' When every row is unchecked there is nothing to cut, so the save stops after a
            ' message.
            If NoSave.Count = cnt Then
                MsgBox(MyLanguage.GetString(10, 12, 1), , MyLanguage.GetString(10, 12, 0))
                Exit Sub
            Else
                Dim GO As Int64 = MsgBox(MyLanguage.GetString(10, 13, 1) + CStr(NoSave.Count()) + MyLanguage.GetString(10, 13, 2), MsgBoxStyle.YesNo, MyLanguage.GetString(10, 13, 0))
                If GO = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
        End If
        ' With no shapes at all, a message is shown instead of the settings dialog.
        If Me.PCode.Pipe.Shapes.Count > 0 Then
            MyDog.ShowMsg(False)
            Dim frm As New CreateGcodeSetting
            frm.NowPipe = Me.PCode.Pipe
            ' The settings dialog receives GCTS and the current pipe; after OK, the type list and
            ' kerf box are brought back in line with GCTS, and the G-code type is reloaded when
            ' its index changed there.
            frm.Gcty = GCTS
            If frm.ShowDialog(Me) = DialogResult.OK Then

                ' Setting SelectedIndex here raises the list handler, which finds the index
                ' already stored in GCTS and skips, so the type is reloaded explicitly below.
                If GcodeTypeList.SelectedIndex <> GCTS.SelectGcodeTypeNum Then
                    GcodeTypeList.SelectedIndex = GCTS.SelectGcodeTypeNum
                    Dim tmpGCtype As New xGcodeType
                    tmpGCtype.GetDataFromFile(GCTS.SelectGcodeType)
                    PCode.GCType = tmpGCtype
                End If
                If GCTS.KerfWidth <> Val(KerfWidth.Text) Then
                    Me.KerfWidth.Text = Me.GCTS.KerfWidth.ToString
                End If

                Dim DoingDialog As New SaveFileDialog

                ' Feed speed comes from the settings dialog; the file filter uses the G-code
                ' type's ExpName and the default file name is the pipe name.
                PCode.NormailSpeed = frm.Speed
                DoingDialog.Filter = MyLanguage.GetString(10, 7, 1) + PCode.GCType.ExpName + MyLanguage.GetString(10, 7, 2) + PCode.GCType.ExpName + MyLanguage.GetString(10, 7, 3)
                DoingDialog.Title = MyLanguage.GetString(10, 7, 0)
                DoingDialog.CheckPathExists = True
                ' An empty GcodeNormalSavePath leaves the dialog in its default folder.
                If MySet.GcodeNormalSavePath <> "" Then
                    DoingDialog.InitialDirectory = MySet.GcodeNormalSavePath
                End If

                DoingDialog.FileName = PCode.Pipe.Name

                If DoingDialog.ShowDialog(Me) = DialogResult.OK Then
                    Dim FileName As String = DoingDialog.FileName
                    ' Half the kerf width is passed to GetGcode, so a kerf of 1.5 passes 0.75; the
                    ' returned lines are written out as the G-code file.
                    Dim tmps As ArrayList = PCode.GetGcode(GCTS.KerfWidth / 2)
                    WriteFile(tmps, FileName)
                    If Me.PCode.ShowReport Then
                        Dim RF As New Report
                        Dim tmpstr As String
                        ' Report lines come from the GetGcode run just above; the third-last and
                        ' second-last entries get text appended in place.
                        tmps = PCode.Reports

                        ' Insert-then-remove replaces an item in place: with 10 lines, the item at
                        ' 7 gets the G-code type file name appended, the result is inserted at 7
                        ' (pushing the old item to 8), and RemoveAt(11 - 3 = 8) drops the old one.
                        tmpstr = CStr(tmps.Item(tmps.Count - 3))
                        Dim GCfi As New System.IO.FileInfo(GCTS.SelectGcodeType)
                        tmpstr += GCfi.Name
                        tmps.Insert(tmps.Count - 3, tmpstr)

                        tmps.RemoveAt(tmps.Count - 3)
                        ' Same replacement one slot later: in a 10-line report the item at 8 gets
                        ' the output path appended, and the old copy, pushed to 9, is removed.
                        tmpstr = CStr(tmps.Item(tmps.Count - 2))
                        tmpstr += FileName
                        tmps.Insert(tmps.Count - 2, tmpstr)
                        tmps.RemoveAt(tmps.Count - 2)
                        RF.Strs = tmps
                        Dim fi As New System.IO.FileInfo(FileName)
                        Dim nms() As String
                        ' Report name is the part of the file name before the first dot, so
                        ' "A1.test.nc" gives "A1".
                        nms = Split(fi.Name, ".")
                        RF.SaveName = nms(0)
                        RF.ShowDialog(Me)

                    End If
                    ' ModeCut takes PCode.CuttingNums as a list of shapes, each a list of [X,
                    ' angle, B, C] points, together with the pipe's outside diameter and wall
                    ' thickness.
                    If Me.PCode.ModeCut Then
                        Dim CutNums As New ArrayList
                        CutNums = Me.PCode.CuttingNums
                        ModeCut(CutNums, PCode.Pipe.OutsideDiameter, PCode.Pipe.Thickness)
                    End If
                End If
            End If
        Else
            MsgBox(MyLanguage.GetString(10, 7, 6), MsgBoxStyle.Information, MyLanguage.GetString(10, 7, 5))
        End If
    End Sub
    ''' <summary>
    ''' Animates the cut: builds AllTrace from In_Arr, draws it into a block named after the pipe
    ''' plus "CUTTING", then moves a pipe insert and a torch insert point by point. Each AllTrace
    ''' entry is a list whose item 0 is "SPACE" (rapid leg) or "SHAPE" (cut leg) and whose other
    ''' items are [X, arc length, B, C].
    ''' </summary>
    Private Sub ModeCut(ByVal In_Arr As ArrayList, ByVal P_OD As Double, ByVal P_T As Double)
        '先画刀
        Dim OR_Circ As New xCircle(0, 0, P_OD / 2)
        Dim IR_Circ As New xCircle(0, 0, P_OD / 2 - P_T)
        Dim InRectangle As ArrayList
        Dim Tmp_Angle As xPoint
        Dim StartXYZ As ArrayList
        Dim MoveP As Int64
        Dim AllTrace As New ArrayList
        Dim Tmp_Matrix As New VectorDraw.Geometry.Matrix
        Dim Torch_Matrix As New VectorDraw.Geometry.Matrix
        Dim CuttingTorch As VectorDraw.Professional.vdPrimaries.vdBlock
        Dim CuttingBridge As VectorDraw.Professional.vdPrimaries.vdBlock
        Dim CuttingBridge_Ins As VectorDraw.Professional.vdFigures.vdInsert
        Dim CuttingTorch_Ins As VectorDraw.Professional.vdFigures.vdInsert
        Dim oX As Double, oY As Double, oZ1 As Double, oZ2 As Double
        Try
            '开始移动
            Dim Z_Val As Double
            Dim OutI As Double
            Dim EdgeS As xLine
            Dim PAng As Double
            Dim BAng As Double
            Dim CAng As Double
            Dim I As Int64
            Dim d1 As Double
            Dim Dis As Double
            Dim C_Num As Int64
            Dim msx As Double, msy As Double, msz1 As Double, msz2 As Double
            Dim minx As Double, miny As Double, minz1 As Double, minz2 As Double
            Dim t_d As Double, t_c As Double
            ' Z_Val is the outer radius and OutI the inner radius; with OD 114.3 and wall 5.0 they
            ' are 57.15 and 52.15.
            Z_Val = P_OD / 2
            OutI = Z_Val - P_T
            ' Cleared so that an Escape pressed before this run does not cancel it.
            ExitModeCut = False
            If In_Arr.Count > 0 Then
                ' Property panel is hidden during the animation and shown again at the end.
                Me.SplitContainer1.Panel1Collapsed = True
                DrawBox.BaseControl.Focus()
                ' Motion starts from the zero pose [0, 0, 0, 0].
                StartXYZ = New ArrayList
                StartXYZ.Add(0.0)
                StartXYZ.Add(0.0)
                StartXYZ.Add(0.0)
                StartXYZ.Add(0.0)
                ' For each shape, a rapid "SPACE" leg runs from the previous end to the shape's
                ' first point, then a "SHAPE" leg runs through all its points; empty shapes are
                ' skipped and leave the start unchanged.
                For Each Shape As ArrayList In In_Arr
                    If Shape.Count > 0 Then
                        InRectangle = Shape.Item(0)
                        ' Angles are scaled by the radius so that Distance measures along the
                        ' unrolled surface; with radius 57.15, a quarter turn (π/2) counts as
                        ' about 89.8.
                        Dim Sx As New xPoint(StartXYZ.Item(0), StartXYZ.Item(1) * Z_Val, 0)
                        Dim Ex As New xPoint(InRectangle.Item(0), InRectangle.Item(1) * Z_Val, 0)
                        Dis = Sx.Distance(Ex)
                        ' Rapid legs get one step per 7 units, at least 1 and at most 100: a
                        ' distance of 50 gives Fix(7.14) = 7 steps and 8 points, 800 gives 114
                        ' capped to 100, and 10 or less gives a single step.
                        If Dis > 10 Then
                            C_Num = Math.Max(Math.Min(Fix(Dis / 7), 100), 1)
                        Else
                            C_Num = 1
                        End If
                        ' Per-step increments for all four axes, so B and C are interpolated
                        ' linearly along with the position.
                        oX = (Ex.X - Sx.X) / C_Num
                        oY = (Ex.Y - Sx.Y) / C_Num
                        oZ1 = (InRectangle.Item(2) - StartXYZ.Item(2)) / C_Num
                        oZ2 = (InRectangle.Item(3) - StartXYZ.Item(3)) / C_Num
                        minx = Sx.X : miny = Sx.Y : minz1 = StartXYZ.Item(2) : minz2 = StartXYZ.Item(3)

                        '读入到头
                        Dim dotshaope0 As New ArrayList
                        dotshaope0.Add("SPACE")
                        ' MoveP runs from 0 to C_Num inclusive, so both endpoints are stored; the
                        ' stored second value is the arc length, not the angle.
                        For MoveP = 0 To C_Num
                            msx = minx + oX * MoveP
                            msy = miny + oY * MoveP
                            msz1 = minz1 + oZ1 * MoveP
                            msz2 = minz2 + oZ2 * MoveP
                            Dim dotshaope1 As New ArrayList
                            dotshaope1.Add(msx)
                            dotshaope1.Add(msy)
                            dotshaope1.Add(msz1)
                            dotshaope1.Add(msz2)
                            dotshaope0.Add(dotshaope1)
                        Next
                        AllTrace.Add(dotshaope0)
                        dotshaope0 = New ArrayList
                        dotshaope0.Add("SHAPE")
                        ' Pairs consecutive points; a shape with only one point yields a "SHAPE"
                        ' entry that holds no points.
                        For I = 0 To Shape.Count - 2
                            Dim StartP As ArrayList = Shape.Item(I)
                            Dim EndP As ArrayList = Shape.Item(I + 1)
                            Sx = New xPoint(StartP.Item(0), StartP.Item(1) * Z_Val, 0)
                            Ex = New xPoint(EndP.Item(0), EndP.Item(1) * Z_Val, 0)
                            Dis = Sx.Distance(Ex)
                            ' Cut segments are finer, one step per 3.5 units capped at 50: 20
                            ' units gives Fix(5.71) = 5 steps and 6 points, and under 5 units
                            ' gives one step.
                            If Dis >= 5 Then
                                C_Num = Math.Max(Math.Min(Fix(Dis / 3.5), 50), 1)
                            Else
                                C_Num = 1
                            End If
                            oX = (Ex.X - Sx.X) / C_Num
                            oY = (Ex.Y - Sx.Y) / C_Num
                            oZ1 = (EndP.Item(2) - StartP.Item(2)) / C_Num
                            oZ2 = (EndP.Item(3) - StartP.Item(3)) / C_Num
                            minx = Sx.X : miny = Sx.Y : minz1 = StartP.Item(2) : minz2 = StartP.Item(3)
                            ' Each segment stores its start point again, so joins between segments
                            ' appear twice; the frame loop skips such zero-length moves.
                            For MoveP = 0 To C_Num
                                msx = minx + oX * MoveP
                                msy = miny + oY * MoveP
                                msz1 = minz1 + oZ1 * MoveP
                                msz2 = minz2 + oZ2 * MoveP
                                Dim dotshaope1 As New ArrayList
                                dotshaope1.Add(msx)
                                dotshaope1.Add(msy)
                                dotshaope1.Add(msz1)
                                dotshaope1.Add(msz2)
                                dotshaope0.Add(dotshaope1)
                            Next
                        Next
                        AllTrace.Add(dotshaope0)
                        ' The raw last point (angle, not arc length) becomes the next start, which
                        ' matches how StartXYZ is scaled at the top of the loop.
                        StartXYZ = Shape.Item(Shape.Count - 1)
                    End If
                Next
                '回归0点

                If PCode.GoBackBP Then
                    ' With GoBackBP set, a final rapid leg returns to zero; the target angle is
                    ' first shifted by whole turns so that the rotation takes the short way.
                    InRectangle = New ArrayList
                    InRectangle.Add(0.0)
                    InRectangle.Add(0.0)
                    InRectangle.Add(0.0)
                    InRectangle.Add(0.0)
                    ' The shift loops keep end minus target within [-π, π]: an end angle of 5.0
                    ' rad exceeds π, so the target becomes 2π ≈ 6.28 and the pipe turns back by
                    ' about 1.28 instead of 5.0.
                    Do While StartXYZ.Item(1) - InRectangle.Item(1) > Math.PI
                        InRectangle.Item(1) = InRectangle.Item(1) + Math.PI * 2
                    Loop
                    Do While StartXYZ.Item(1) - InRectangle.Item(1) < -Math.PI
                        InRectangle.Item(1) = InRectangle.Item(1) - Math.PI * 2
                    Loop
                    Dim Sx As New xPoint(StartXYZ.Item(0), StartXYZ.Item(1) * Z_Val, 0)
                    Dim Ex As New xPoint(InRectangle.Item(0), InRectangle.Item(1) * Z_Val, 0)
                    Dis = Sx.Distance(Ex)
                    If Dis > 10 Then
                        C_Num = Math.Max(Math.Min(Fix(Dis / 7), 100), 1)
                    Else
                        C_Num = 1
                    End If
                    oX = (Ex.X - Sx.X) / C_Num
                    oY = (Ex.Y - Sx.Y) / C_Num
                    oZ1 = (InRectangle.Item(2) - StartXYZ.Item(2)) / C_Num
                    oZ2 = (InRectangle.Item(3) - StartXYZ.Item(3)) / C_Num
                    minx = Sx.X : miny = Sx.Y : minz1 = StartXYZ.Item(2) : minz2 = StartXYZ.Item(3)
                    Dim dotshaope0 As New ArrayList
                    dotshaope0.Add("SPACE")
                    For MoveP = 0 To C_Num
                        msx = minx + oX * MoveP
                        msy = miny + oY * MoveP
                        msz1 = minz1 + oZ1 * MoveP
                        msz2 = minz2 + oZ2 * MoveP
                        Dim dotshaope1 As New ArrayList
                        dotshaope1.Add(msx)
                        dotshaope1.Add(msy)
                        dotshaope1.Add(msz1)
                        dotshaope1.Add(msz2)
                        dotshaope0.Add(dotshaope1)
                    Next
                    AllTrace.Add(dotshaope0)
                End If

                ' Looks for an existing block named after the pipe plus "CUTTING", compared
                ' case-insensitively, and keeps its position KK in I.
                CuttingBridge = Nothing
                Dim cutting_flg As Boolean = False
                Dim KK As Int64 = 0

                For Each ts As VectorDraw.Professional.vdPrimaries.vdBlock In DrawBox.BaseControl.ActiveDocument.Blocks
                    If UCase(ts.Name) = UCase(PCode.Pipe.Name & "CUTTING") Then
                        '削除するCuttingBridge()
                        CuttingBridge = ts
                        cutting_flg = True
                        I = KK
                        Exit For
                    End If
                    KK += 1
                Next
                ' A found block is removed and the flag cleared, so the next branch always runs
                ' and the block is rebuilt from the current trace.
                If cutting_flg Then
                    DrawBox.BaseControl.ActiveDocument.Blocks.RemoveAt(I)
                    cutting_flg = False
                End If
                If Not cutting_flg Then
                    '作るCuttingBridge
                    CuttingBridge = DrawBox.BaseControl.ActiveDocument.Blocks.Add(PCode.Pipe.Name & "CUTTING")
                    CuttingBridge.Origin = New VectorDraw.Geometry.gPoint(0, 0, 0)
                    CuttingBridge.Entities.EraseAll()
                    '描いている
                    Layers = General.CreateLayers(DrawBox)

                    ' Draws each pair of neighbouring points; item 0 is the tag, so MoveP runs
                    ' from 1 to Count-2 and pairs items MoveP and MoveP+1.
                    For Each dotshaope0 As ArrayList In AllTrace
                        Dim C_tp As String = dotshaope0.Item(0)
                        For MoveP = 1 To dotshaope0.Count - 2
                            InRectangle = dotshaope0.Item(MoveP)
                            Dim dotshaope2 As ArrayList = dotshaope0.Item(MoveP + 1)

                            msx = InRectangle.Item(0)
                            ' Arc length is turned back into an angle, and the outer-circle point
                            ' at that angle gives Y and Z, with X running along the pipe axis.
                            PAng = InRectangle.Item(1) / Z_Val
                            BAng = InRectangle.Item(2)
                            CAng = InRectangle.Item(3)
                            Tmp_Angle = OR_Circ.AngToPoint(PAng)
                            Dim StartP As New xPoint(msx, Tmp_Angle.X, Tmp_Angle.Y)
                            ' The inner point's angle is shifted by AngAndORIRToDA for the C tilt,
                            ' subtracted for positive C and added otherwise; C = 0 gives no shift.
                            d1 = AngAndORIRToDA(Math.Abs(CAng), Z_Val, OutI)
                            If CAng > 0 Then
                                PAng = PAng - d1
                            Else
                                PAng = PAng + d1
                            End If
                            Tmp_Angle = IR_Circ.AngToPoint(PAng)
                            ' B tilt moves the inner point along the axis by tan(B) × thickness,
                            ' so B = 0.1 rad with a wall of 5 moves it back by about 0.50.
                            Dim Sx As New xPoint(msx - Math.Tan(BAng) * P_T, Tmp_Angle.X, Tmp_Angle.Y)

                            msx = dotshaope2.Item(0)
                            PAng = dotshaope2.Item(1) / Z_Val
                            BAng = dotshaope2.Item(2)
                            CAng = dotshaope2.Item(3)
                            Tmp_Angle = OR_Circ.AngToPoint(PAng)
                            Dim EndP As New xPoint(msx, Tmp_Angle.X, Tmp_Angle.Y)
                            d1 = AngAndORIRToDA(Math.Abs(CAng), Z_Val, OutI)
                            If CAng > 0 Then
                                PAng = PAng - d1
                            Else
                                PAng = PAng + d1
                            End If
                            Tmp_Angle = IR_Circ.AngToPoint(PAng)
                            Dim EN As New xPoint(msx - Math.Tan(BAng) * P_T, Tmp_Angle.X, Tmp_Angle.Y)
                            ' Every pair draws the outer edge; cut ("SHAPE") pairs also draw the
                            ' line from outer start to inner start and the inner edge, so rapid
                            ' legs appear as a single path.
                            EdgeS = New xLine(StartP, EndP)
                            EdgeS.Layer = C_tp
                            EdgeS.DrawToBlock(DrawBox, CuttingBridge)
                            If C_tp <> "SPACE" Then
                                EdgeS = New xLine(StartP, Sx)
                                EdgeS.Layer = C_tp
                                EdgeS.DrawToBlock(DrawBox, CuttingBridge)
                                EdgeS = New xLine(Sx, EN)
                                EdgeS.Layer = C_tp
                                EdgeS.DrawToBlock(DrawBox, CuttingBridge)
                            End If
                        Next
                    Next
                End If
                ' Layout is cleared; from here the scene holds only the trace block insert and the
                ' torch insert.
                DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.RemoveAll()

                CuttingBridge_Ins = New VectorDraw.Professional.vdFigures.vdInsert
                CuttingBridge_Ins.InsertionPoint = New VectorDraw.Geometry.gPoint(0, 0, 0)
                CuttingBridge_Ins.Block = CuttingBridge
                Tmp_Matrix = New VectorDraw.Geometry.Matrix
                ' The trace block insert is turned a quarter turn about X before the frames start.
                Tmp_Matrix.RotateXMatrix(Math.PI / 2)
                CuttingBridge_Ins.Transformby(Tmp_Matrix)
                CuttingBridge_Ins.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
                CuttingBridge_Ins.setDocumentDefaults()
                DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(CuttingBridge_Ins)


                ' The torch block is reused when it exists; its insert starts at height Z_Val, the
                ' outer radius.
                CuttingTorch = CreateCuttingToolsBlock()
                CuttingTorch_Ins = New VectorDraw.Professional.vdFigures.vdInsert
                CuttingTorch_Ins.InsertionPoint = New VectorDraw.Geometry.gPoint(0, 0, Z_Val)
                CuttingTorch_Ins.Block = CuttingTorch
                Torch_Matrix = New VectorDraw.Geometry.Matrix
                Torch_Matrix.RotateYMatrix(Math.PI / 2)
                CuttingTorch_Ins.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
                CuttingTorch_Ins.setDocumentDefaults()
                DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(CuttingTorch_Ins)
                DrawBox.BaseControl.ActiveDocument.Redraw(True)
                VectorDraw.Professional.ActionUtilities.vdCommandAction.View3D_VISW(DrawBox.BaseControl.ActiveDocument)
                ' Frame state restarts at zero, and entries are replayed in order, each point
                ' compared with the last pose shown.
                StartXYZ = New ArrayList
                StartXYZ.Add(0.0)
                StartXYZ.Add(0.0)
                StartXYZ.Add(0.0)
                StartXYZ.Add(0.0)
                For Each dotshaope0 As ArrayList In AllTrace
                    t_d = 0.0
                    t_c = 0.0
                    For MoveP = 1 To dotshaope0.Count - 1
                        InRectangle = dotshaope0.Item(MoveP)
                        msx = InRectangle.Item(0)
                        ' Stored arc length is turned back into an angle, so oY is a rotation in
                        ' radians.
                        msy = InRectangle.Item(1) / Z_Val
                        msz1 = InRectangle.Item(2)
                        msz2 = InRectangle.Item(3)

                        oX = msx - StartXYZ.Item(0)
                        oY = msy - StartXYZ.Item(1)
                        oZ1 = msz1 - StartXYZ.Item(2)
                        oZ2 = msz2 - StartXYZ.Item(3)
                        t_d = t_d + oZ1
                        t_c = t_c + oZ2
                        ' Only changed poses are shown, which drops the repeated segment joins;
                        ' transforms are incremental, so each applies just the change from the
                        ' previous pose.
                        If oX <> 0 Or oY <> 0 Or oZ1 <> 0 Or oZ2 <> 0 Then
                            StartXYZ = New ArrayList
                            StartXYZ.Add(msx)
                            StartXYZ.Add(msy)
                            StartXYZ.Add(msz1)
                            StartXYZ.Add(msz2)
                            Tmp_Matrix = New VectorDraw.Geometry.Matrix
                            ' The pipe turns about X by the negative angle change; the torch is
                            ' moved to the origin, tilted by the B change about Y and the C change
                            ' about X, then moved to X = msx at the surface height.
                            Tmp_Matrix.RotateXMatrix(oY * -1)
                            CuttingBridge_Ins.Transformby(Tmp_Matrix)
                            CuttingTorch_Ins.InsertionPoint = New VectorDraw.Geometry.gPoint(0, 0, 0)
                            Torch_Matrix = New VectorDraw.Geometry.Matrix
                            Torch_Matrix.RotateYMatrix(oZ1)
                            Torch_Matrix.RotateXMatrix(oZ2)
                            CuttingTorch_Ins.Transformby(Torch_Matrix)
                            CuttingTorch_Ins.InsertionPoint = New VectorDraw.Geometry.gPoint(msx, 0, Z_Val)

                            CuttingBridge_Ins.Update()
                            CuttingTorch_Ins.Update()
                            ' Redraw plus DoEvents paints the frame and lets the Escape handler
                            ' run; a set flag leaves the Try, skipping the rest of the frames and
                            ' going straight to the closing prompt.
                            DrawBox.BaseControl.ActiveDocument.Redraw(True)
                            Application.DoEvents()
                            If ExitModeCut Then
                                ExitModeCut = False
                                Exit Try
                            End If
                            ' Delay per frame is 1000 - CutSimulateSpeed milliseconds clamped to
                            ' 0..1000: speed 800 waits 200 ms, 1200 waits 0, and a negative speed
                            ' waits 1000.
                            System.Threading.Thread.Sleep(CInt(Math.Min(Math.Max(0, 1000 - MySet.CutSimulateSpeed), 1000)))
                        End If
                    Next
                    ' After each entry the torch insert is deleted and a fresh one is placed at
                    ' the start pose; B and C in StartXYZ are zeroed to match, so the next entry's
                    ' tilt changes start from zero.
                    CuttingTorch_Ins.Deleted = True
                    StartXYZ.Item(2) = 0.0
                    StartXYZ.Item(3) = 0.0
                    CuttingTorch_Ins = New VectorDraw.Professional.vdFigures.vdInsert
                    CuttingTorch_Ins.InsertionPoint = New VectorDraw.Geometry.gPoint(0, 0, Z_Val)
                    CuttingTorch_Ins.Block = CuttingTorch
                    Torch_Matrix = New VectorDraw.Geometry.Matrix
                    Torch_Matrix.RotateYMatrix(Math.PI / 2)
                    CuttingTorch_Ins.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
                    CuttingTorch_Ins.setDocumentDefaults()
                    DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(CuttingTorch_Ins)
                Next
            End If
        Catch ex As Exception

        End Try
        ' Runs after completion, Escape or an exception; any answer but Yes restores the pipe
        ' drawing through ReDrawAll(True), while Yes keeps the simulation scene.
        Me.SplitContainer1.Panel1Collapsed = False
        If MsgBox(MyLanguage.GetString(10, 9, 11), MsgBoxStyle.YesNo, MyLanguage.GetString(10, 9, 10)) <> MsgBoxResult.Yes Then
            Me.ReDrawAll(True)
        End If
    End Sub
    ''' <summary>
    ''' Returns the "CuttingTools" block, creating it only once: a center line from z = -25 to 225,
    ''' two radius-15 circles at z = 50 and 200, and for each angle step a cone line from the origin
    ''' to the lower circle, a side line and a top spoke. Name matching here is case-sensitive.
    ''' </summary>
    Private Function CreateCuttingToolsBlock() As VectorDraw.Professional.vdPrimaries.vdBlock
        Dim C_O_Cfg As New xPoint(0, 0, 0)
        Dim CuttingTool As VectorDraw.Professional.vdPrimaries.vdBlock = Nothing
        Dim Tmp_Circle As VectorDraw.Professional.vdFigures.vdCircle
        Dim Tmp_Lines As VectorDraw.Professional.vdFigures.vdLine
        Dim EndP As xPoint
        Dim Cuttingflag As Boolean = False
        For Each cb As VectorDraw.Professional.vdPrimaries.vdBlock In Me.DrawBox.BaseControl.ActiveDocument.Blocks
            If cb.Name = "CuttingTools" Then
                CuttingTool = cb
                Cuttingflag = True
                Exit For
            End If
        Next
        If Not Cuttingflag Then
            CuttingTool = DrawBox.BaseControl.ActiveDocument.Blocks.Add("CuttingTools")
            CuttingTool.Origin = New VectorDraw.Geometry.gPoint(0, 0, 0)
            Tmp_Lines = New VectorDraw.Professional.vdFigures.vdLine
            Tmp_Lines.SetUnRegisterDocument(Me.DrawBox.BaseControl.ActiveDocument)
            Tmp_Lines.setDocumentDefaults()
            Tmp_Lines.StartPoint = New VectorDraw.Geometry.gPoint(0, 0, -25.0)
            Tmp_Lines.EndPoint = New VectorDraw.Geometry.gPoint(0, 0, 225.0)
            ' Layers come from GetLayerByName, which returns Nothing when no layer of that name
            ' exists.
            Tmp_Lines.Layer = GetLayerByName("CENTER", Me.DrawBox)
            CuttingTool.Entities.AddItem(Tmp_Lines)
            Tmp_Circle = New VectorDraw.Professional.vdFigures.vdCircle
            Tmp_Circle.SetUnRegisterDocument(Me.DrawBox.BaseControl.ActiveDocument)
            Tmp_Circle.setDocumentDefaults()
            Tmp_Circle.Center = New VectorDraw.Geometry.gPoint(0, 0, 50)
            Tmp_Circle.Radius = 15.0#
            Tmp_Circle.Layer = GetLayerByName("CUTTINGTOOLS", Me.DrawBox)
            CuttingTool.Entities.AddItem(Tmp_Circle)
            Tmp_Circle = New VectorDraw.Professional.vdFigures.vdCircle
            Tmp_Circle.SetUnRegisterDocument(Me.DrawBox.BaseControl.ActiveDocument)
            Tmp_Circle.setDocumentDefaults()
            Tmp_Circle.Center = New VectorDraw.Geometry.gPoint(0, 0, 200)
            Tmp_Circle.Radius = 15.0#
            Tmp_Circle.Layer = GetLayerByName("CUTTINGTOOLS", Me.DrawBox)
            CuttingTool.Entities.AddItem(Tmp_Circle)
            ' The angle advances by 2π/32 per pass; EndP is the point 15 units from the origin at
            ' angle I, on the circles' radius.
            Dim I As Double = 0
            Do
                EndP = C_O_Cfg.Polar(I, 15)
                Tmp_Lines = New VectorDraw.Professional.vdFigures.vdLine
                Tmp_Lines.SetUnRegisterDocument(Me.DrawBox.BaseControl.ActiveDocument)
                Tmp_Lines.setDocumentDefaults()
                Tmp_Lines.StartPoint = New VectorDraw.Geometry.gPoint(0, 0, 0)
                Tmp_Lines.EndPoint = New VectorDraw.Geometry.gPoint(EndP.X, EndP.Y, 50.0)
                Tmp_Lines.Layer = GetLayerByName("CUTTINGTOOLS", Me.DrawBox)
                CuttingTool.Entities.AddItem(Tmp_Lines)
                Tmp_Lines = New VectorDraw.Professional.vdFigures.vdLine
                Tmp_Lines.SetUnRegisterDocument(Me.DrawBox.BaseControl.ActiveDocument)
                Tmp_Lines.setDocumentDefaults()
                Tmp_Lines.StartPoint = New VectorDraw.Geometry.gPoint(EndP.X, EndP.Y, 50.0)
                Tmp_Lines.EndPoint = New VectorDraw.Geometry.gPoint(EndP.X, EndP.Y, 200.0)
                Tmp_Lines.Layer = GetLayerByName("CUTTINGTOOLS", Me.DrawBox)
                CuttingTool.Entities.AddItem(Tmp_Lines)
                Tmp_Lines = New VectorDraw.Professional.vdFigures.vdLine
                Tmp_Lines.SetUnRegisterDocument(Me.DrawBox.BaseControl.ActiveDocument)
                Tmp_Lines.setDocumentDefaults()
                Tmp_Lines.StartPoint = New VectorDraw.Geometry.gPoint(0, 0, 200.0)
                Tmp_Lines.EndPoint = New VectorDraw.Geometry.gPoint(EndP.X, EndP.Y, 200.0)
                Tmp_Lines.Layer = GetLayerByName("CUTTINGTOOLS", Me.DrawBox)
                CuttingTool.Entities.AddItem(Tmp_Lines)
                I += (2 * Math.PI) / 32.0#
            Loop While I <= 6.314601233715483
        End If
        Return CuttingTool
    End Function
    ''' <summary>
    ''' Returns the angular offset between the outer circle (radius O_R) and the inner circle
    ''' (radius I_R) for tilt In_Ang: it builds Re1, Re2 and Re3 as in the comments above, takes the
    ''' root with the +√ term, and returns its arccosine. Zero tilt returns 0 directly; callers pass
    ''' |C| and apply the sign themselves.
    ''' </summary>
    Private Function AngAndORIRToDA(ByVal In_Ang As Double, ByVal O_R As Double, ByVal I_R As Double) As Double
        Dim RtnAng As Double
        '第一步，求直线方程，斜率=tan(PI-In_Ang)
        'y0=tan(In_Ang)*I_R
        'x0=I_R
        'y=(tan(PI-In_Ang)(x-x0)+y0
        'x*x+y*y
        'x*x+(tan(PI-In_Ang)*(x-x0)+y0)*(tan(PI-In_Ang)*(x-x0)+y0)
        're(1)=(tan(In_Ang)*I_R)^2+I_R^2
        're(2)=-2*I_R*O_R*(tan(In_Ang))^2
        're(3)=(tan(In_Ang)*O_R)^2-I_R^2
        'x=(-Re(2)+Sqrt((Re(2)^2)-4*Re(1)*Re(3)))/(2*Re(1))
        If In_Ang = 0 Then
            RtnAng = 0
        Else
            Dim Re1 As Double = (Math.Tan(In_Ang) * I_R) ^ 2 + I_R ^ 2
            Dim Re2 As Double = (-2 * I_R * O_R * (Math.Tan(In_Ang)) ^ 2)
            Dim Re3 As Double = (Math.Tan(In_Ang) * O_R) ^ 2 - I_R ^ 2
            Dim Out_x As Double = (Re2 * -1 + Math.Sqrt((Re2 ^ 2) - (4 * Re1 * Re3))) / (2 * Re1)
            RtnAng = Math.Acos(Out_x)
        End If
        Return RtnAng
    End Function

    ''' <summary>
    ''' Scans every layer of the document and returns the last one whose name matches exactly
    ''' (case-sensitive), or Nothing when none matches.
    ''' </summary>
    Private Function GetLayerByName(ByVal LayerName As String, ByRef DrawBox As vdControls.vdFramedControl) As VectorDraw.Professional.vdPrimaries.vdLayer
        Dim J As Int64
        Dim tmplayer As New VectorDraw.Professional.vdPrimaries.vdLayer
        Dim Newlayer As New VectorDraw.Professional.vdPrimaries.vdLayer
        Newlayer = Nothing
        J = DrawBox.BaseControl.ActiveDocument.Layers.Count
        If J > 0 Then
            For I As Int64 = 0 To J - 1
                tmplayer = DrawBox.BaseControl.ActiveDocument.Layers.Item(I)
                If tmplayer.Name = LayerName Then Newlayer = tmplayer
            Next
        End If
        Return Newlayer
    End Function

    Private Sub ShapeList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Lets the user pick a G-code file and replays it through ReadAndShowGcode.
    ''' </summary>
    Private Sub ShowGcode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowGcode.Click
        Dim DoingDialog As New OpenFileDialog
        Dim tmpPipe As New xPipe("Pipe1", 1, 114.3, 5.0, 1000.0, "Q235-A", 1, "")

        DoingDialog.Title = MyLanguage.GetString(10, 8, 1)
        '获得一个选择文件的对话框
        DoingDialog.Filter = MyLanguage.GetString(10, 8, 2)
        DoingDialog.CheckFileExists = True
        DoingDialog.Multiselect = False

        If DoingDialog.ShowDialog(Me) = DialogResult.OK Then
            Dim FileName As String = DoingDialog.FileName
            ReadAndShowGcode(FileName)
        End If
    End Sub
    ''' <summary>
    ''' Parses a G-code file into shapes of [X, angle, B, C] points and animates them with
    ''' ShowGcodeModeCut, without a return leg, naming the block after the file's stem. A missing
    ''' file only shows a message; an empty file does nothing.
    ''' </summary>
    Public Sub ReadAndShowGcode(Optional ByVal FileName As String = "")
        Dim ShapeName As String = ""
        Dim tmpGcode1 As String = ""
        Dim tmpX As String = ""
        Dim tmpY As String = ""
        Dim tmpB As String = ""
        Dim tmpC As String = ""
        Dim tmpShowGcode As String = ""


        ' Defaults used when the file has no "(D=" or "(T=" line.
        Dim tmpD As Double = 114.3
        Dim tmpT As Double = 1.0
        Dim GType As String = "G90"
        Dim LnUnit As String = "G21"
        Dim WaitingSet As String = ""
        Dim dotline As New ArrayList
        Dim Shapes As New ArrayList
        Dim Dots As New ArrayList
        ' Dots is the last position, the base for G91 incremental words.
        Dots.Add(0.0)
        Dots.Add(0.0)
        Dots.Add(0.0)
        Dots.Add(0.0)
        If System.IO.File.Exists(FileName) Then
            Dim fi As New System.IO.FileInfo(FileName)
            Dim tmps As ArrayList = ReadFile(FileName)
            If tmps.Count > 0 Then
                For Each tmps1 In tmps
                    Dim tmpstr As String = Trim(UCase(CStr(tmps1)))
                    Dim tmpstr1 As String
                    ' Comment lines carry diameter and wall: "(D=114.3)" has length 9, and Mid
                    ' from position 4 for 5 characters gives "114.3", dropping the closing
                    ' parenthesis; InStr matches the tag anywhere in the line.
                    If InStr(tmpstr, "(D=") > 0 Then
                        tmpD = Val(Mid(tmpstr, 4, tmpstr.Length - 4))
                        GoTo Con1
                    ElseIf InStr(tmpstr, "(T=") > 0 Then
                        tmpT = Val(Mid(tmpstr, 4, tmpstr.Length - 4))
                        GoTo Con1
                    End If
                    ' Other comment lines, "%" lines and lines starting with M are skipped.
                    If Mid(tmpstr, 1, 1) = "(" Or Mid(tmpstr, 1, 1) = "%" Or Mid(tmpstr, 1, 1) = "M" Then
                        GoTo Con1
                    End If

                    Dim tmpI As Int64
                    tmpstr1 = ""
                    ' All words are reset per line, so a line adds a point only when it sets G00
                    ' or G01 itself.
                    WaitingSet = ""
                    tmpShowGcode = ""
                    tmpX = ""
                    tmpY = ""
                    tmpB = ""
                    tmpC = ""

                    ' Single pass over the characters: G, X, Y, B or C closes the open word and
                    ' starts a new one; any other character, including spaces, is appended to the
                    ' open word, and Val later ignores spaces.
                    For tmpI = 1 To tmpstr.Length
                        tmpGcode1 = Mid(tmpstr, tmpI, 1)
                        Select Case tmpGcode1
                            Case "G", "X", "Y", "B", "C"
                                ' A G word is evaluated only when another address letter follows
                                ' it, so "G01X10Y0" sets G01 at the X, while a G word at the very
                                ' end of a line is never applied.
                                Select Case tmpstr1
                                    Case "G"
                                        Select Case Val(tmpShowGcode)
                                            Case 90
                                                GType = "G90"
                                            Case 91
                                                GType = "G91"
                                            Case 21
                                                LnUnit = "G21"
                                            Case 20
                                                LnUnit = "G20"
                                            ' G70 and G71 are treated as G20 and G21.
                                            Case 71
                                                LnUnit = "G21"
                                            Case 70
                                                LnUnit = "G20"
                                            Case 0
                                                WaitingSet = "G00"
                                            Case 1
                                                WaitingSet = "G01"
                                            Case 2
                                                WaitingSet = "G02"
                                            Case 3
                                                WaitingSet = "G03"
                                        End Select
                                        tmpShowGcode = ""
                                    Case "X"

                                    Case "Y"

                                    Case "B"

                                    Case "C"

                                    Case "F"

                                End Select
                                tmpstr1 = tmpGcode1
                            Case Else
                                Select Case tmpstr1
                                    Case "G"
                                        tmpShowGcode += tmpGcode1
                                    Case "X"
                                        tmpX += tmpGcode1
                                    Case "Y"
                                        tmpY += tmpGcode1
                                    Case "B"
                                        tmpB += tmpGcode1
                                    Case "C"
                                        tmpC += tmpGcode1
                                End Select
                        End Select
                    Next
                    ' G00 closes the current shape and starts a new one at the target; B and C
                    ' reset to 0 in absolute mode and carry over in incremental mode.
                    If WaitingSet = "G00" Then
                        If dotline.Count > 0 Then
                            Shapes.Add(dotline)
                        End If
                        dotline = New ArrayList
                        Dim tmpp1 As New ArrayList
                        If GType = "G90" Then
                            ' In G90 mode a word missing from the line reads as Val("") = 0, so
                            ' that axis goes to 0; Y, B and C pass through Ator while X is used as
                            ' read.
                            tmpp1.Add(Val(tmpX))
                            tmpp1.Add(Ator(Val(tmpY)))
                            tmpp1.Add(0.0)
                            tmpp1.Add(0.0)

                        Else
                            ' In G91 mode each word is added to the last position, so last X 100
                            ' with "X-20" gives 80, and a missing word leaves that axis where it
                            ' was.
                            tmpp1.Add(Val(tmpX) + Dots.Item(0))
                            tmpp1.Add(Ator(Val(tmpY)) + Dots.Item(1))
                            tmpp1.Add(Dots.Item(2))
                            tmpp1.Add(Dots.Item(3))

                        End If
                        ' Dots is replaced by the new point so the next incremental line builds on
                        ' it.
                        Dots = New ArrayList
                        Dots.AddRange(tmpp1)

                        dotline.Add(tmpp1)

                    ElseIf WaitingSet = "G01" Then
                        ' G01 appends to the current shape, with B and C also taken from the line.
                        Dim tmpp1 As New ArrayList
                        If GType = "G90" Then
                            tmpp1.Add(Val(tmpX))
                            tmpp1.Add(Ator(Val(tmpY)))
                            tmpp1.Add(Ator(Val(tmpB)))
                            tmpp1.Add(Ator(Val(tmpC)))

                        Else
                            tmpp1.Add(Val(tmpX) + Dots.Item(0))
                            tmpp1.Add(Ator(Val(tmpY)) + Dots.Item(1))
                            tmpp1.Add(Ator(Val(tmpB)) + Dots.Item(2))
                            tmpp1.Add(Ator(Val(tmpC)) + Dots.Item(3))

                        End If
                        Dots = New ArrayList
                        Dots.AddRange(tmpp1)
                        dotline.Add(tmpp1)

                    End If

Con1:
                Next
                ' The last open shape is kept after the loop ends.
                If dotline.Count > 0 Then
                    Shapes.Add(dotline)
                End If

                ' The stem before the first dot becomes the name passed on for the trace block.
                ShapeName = fi.Name
                Dim nms() As String
                nms = Split(fi.Name, ".")
                ShapeName = nms(0)
                ShowGcodeModeCut(Shapes, tmpD, tmpT, False, ShapeName)
            End If
        Else
            MsgBox(MyLanguage.GetString(10, 9, 21), MsgBoxStyle.Information, MyLanguage.GetString(10, 9, 20))
        End If
    End Sub
    ''' <summary>
    ''' Follows ModeCut's trace, block and frame steps, but the return leg depends on Goback instead
    ''' of PCode.GoBackBP, and the new block is named from PipeName while the search for an old
    ''' block uses PCode.Pipe.Name.
    ''' </summary>
    Private Sub ShowGcodeModeCut(ByVal In_Arr As ArrayList, ByVal P_OD As Double, ByVal P_T As Double, Optional ByVal Goback As Boolean = True, Optional ByVal PipeName As String = "Pipe1")
        '先画刀
        Dim OR_Circ As New xCircle(0, 0, P_OD / 2)
        Dim IR_Circ As New xCircle(0, 0, P_OD / 2 - P_T)
        Dim InRectangle As ArrayList
        Dim Tmp_Angle As xPoint
        Dim StartXYZ As ArrayList
        Dim MoveP As Int64
        Dim AllTrace As New ArrayList
        Dim Tmp_Matrix As New VectorDraw.Geometry.Matrix
        Dim Torch_Matrix As New VectorDraw.Geometry.Matrix
        Dim CuttingTorch As VectorDraw.Professional.vdPrimaries.vdBlock
        Dim CuttingBridge As VectorDraw.Professional.vdPrimaries.vdBlock
        Dim CuttingBridge_Ins As VectorDraw.Professional.vdFigures.vdInsert
        Dim CuttingTorch_Ins As VectorDraw.Professional.vdFigures.vdInsert
        Dim oX As Double, oY As Double, oZ1 As Double, oZ2 As Double
        Try
            '开始移动
            Dim Z_Val As Double
            Dim OutI As Double
            Dim EdgeS As xLine
            Dim PAng As Double
            Dim BAng As Double
            Dim CAng As Double
            Dim I As Int64
            Dim d1 As Double
            Dim Dis As Double
            Dim C_Num As Int64
            Dim msx As Double, msy As Double, msz1 As Double, msz2 As Double
            Dim minx As Double, miny As Double, minz1 As Double, minz2 As Double
            Dim t_d As Double, t_c As Double
            ' With the defaults D = 114.3 and T = 1.0, the radii are 57.15 and 56.15.
            Z_Val = P_OD / 2
            OutI = Z_Val - P_T
            ExitModeCut = False
            If In_Arr.Count > 0 Then
                Me.SplitContainer1.Panel1Collapsed = True
                DrawBox.BaseControl.Focus()
                StartXYZ = New ArrayList
                StartXYZ.Add(0.0)
                StartXYZ.Add(0.0)
                StartXYZ.Add(0.0)
                StartXYZ.Add(0.0)
                For Each Shape As ArrayList In In_Arr
                    If Shape.Count > 0 Then
                        InRectangle = Shape.Item(0)
                        Dim Sx As New xPoint(StartXYZ.Item(0), StartXYZ.Item(1) * Z_Val, 0)
                        Dim Ex As New xPoint(InRectangle.Item(0), InRectangle.Item(1) * Z_Val, 0)
                        Dis = Sx.Distance(Ex)
                        ' Rapid legs: a 35-unit move gives Fix(5) = 5 steps and six points.
                        If Dis > 10 Then
                            C_Num = Math.Max(Math.Min(Fix(Dis / 7), 100), 1)
                        Else
                            C_Num = 1
                        End If
                        oX = (Ex.X - Sx.X) / C_Num
                        oY = (Ex.Y - Sx.Y) / C_Num
                        oZ1 = (InRectangle.Item(2) - StartXYZ.Item(2)) / C_Num
                        oZ2 = (InRectangle.Item(3) - StartXYZ.Item(3)) / C_Num
                        minx = Sx.X : miny = Sx.Y : minz1 = StartXYZ.Item(2) : minz2 = StartXYZ.Item(3)

                        '读入到头
                        Dim dotshaope0 As New ArrayList
                        dotshaope0.Add("SPACE")
                        For MoveP = 0 To C_Num
                            msx = minx + oX * MoveP
                            msy = miny + oY * MoveP
                            msz1 = minz1 + oZ1 * MoveP
                            msz2 = minz2 + oZ2 * MoveP
                            Dim dotshaope1 As New ArrayList
                            dotshaope1.Add(msx)
                            dotshaope1.Add(msy)
                            dotshaope1.Add(msz1)
                            dotshaope1.Add(msz2)
                            dotshaope0.Add(dotshaope1)
                        Next
                        AllTrace.Add(dotshaope0)
                        dotshaope0 = New ArrayList
                        dotshaope0.Add("SHAPE")
                        For I = 0 To Shape.Count - 2
                            Dim StartP As ArrayList = Shape.Item(I)
                            Dim EndP As ArrayList = Shape.Item(I + 1)
                            Sx = New xPoint(StartP.Item(0), StartP.Item(1) * Z_Val, 0)
                            Ex = New xPoint(EndP.Item(0), EndP.Item(1) * Z_Val, 0)
                            Dis = Sx.Distance(Ex)
                            ' A 7-unit cut segment gives Fix(2) = 2 steps, with points at 0, 3.5
                            ' and 7 along it.
                            If Dis >= 5 Then
                                C_Num = Math.Max(Math.Min(Fix(Dis / 3.5), 50), 1)
                            Else
                                C_Num = 1
                            End If
                            oX = (Ex.X - Sx.X) / C_Num
                            oY = (Ex.Y - Sx.Y) / C_Num
                            oZ1 = (EndP.Item(2) - StartP.Item(2)) / C_Num
                            oZ2 = (EndP.Item(3) - StartP.Item(3)) / C_Num
                            minx = Sx.X : miny = Sx.Y : minz1 = StartP.Item(2) : minz2 = StartP.Item(3)
                            For MoveP = 0 To C_Num
                                msx = minx + oX * MoveP
                                msy = miny + oY * MoveP
                                msz1 = minz1 + oZ1 * MoveP
                                msz2 = minz2 + oZ2 * MoveP
                                Dim dotshaope1 As New ArrayList
                                dotshaope1.Add(msx)
                                dotshaope1.Add(msy)
                                dotshaope1.Add(msz1)
                                dotshaope1.Add(msz2)
                                dotshaope0.Add(dotshaope1)
                            Next
                        Next
                        AllTrace.Add(dotshaope0)
                        StartXYZ = Shape.Item(Shape.Count - 1)
                    End If
                Next
                '回归0点

                If Goback Then
                    ' Goback is False when called from ReadAndShowGcode, so a replayed file ends
                    ' at its last point.
                    InRectangle = New ArrayList
                    InRectangle.Add(0.0)
                    InRectangle.Add(0.0)
                    InRectangle.Add(0.0)
                    InRectangle.Add(0.0)
                    ' The target moves by whole turns until the remaining turn is at most half a
                    ' turn either way; an end at -4.0 rad moves the target to -2π, leaving a turn
                    ' of about 2.28.
                    Do While StartXYZ.Item(1) - InRectangle.Item(1) > Math.PI
                        InRectangle.Item(1) = InRectangle.Item(1) + Math.PI * 2
                    Loop
                    Do While StartXYZ.Item(1) - InRectangle.Item(1) < -Math.PI
                        InRectangle.Item(1) = InRectangle.Item(1) - Math.PI * 2
                    Loop
                    Dim Sx As New xPoint(StartXYZ.Item(0), StartXYZ.Item(1) * Z_Val, 0)
                    Dim Ex As New xPoint(InRectangle.Item(0), InRectangle.Item(1) * Z_Val, 0)
                    Dis = Sx.Distance(Ex)
                    If Dis > 10 Then
                        C_Num = Math.Max(Math.Min(Fix(Dis / 7), 100), 1)
                    Else
                        C_Num = 1
                    End If
                    oX = (Ex.X - Sx.X) / C_Num
                    oY = (Ex.Y - Sx.Y) / C_Num
                    oZ1 = (InRectangle.Item(2) - StartXYZ.Item(2)) / C_Num
                    oZ2 = (InRectangle.Item(3) - StartXYZ.Item(3)) / C_Num
                    minx = Sx.X : miny = Sx.Y : minz1 = StartXYZ.Item(2) : minz2 = StartXYZ.Item(3)
                    Dim dotshaope0 As New ArrayList
                    dotshaope0.Add("SPACE")
                    For MoveP = 0 To C_Num
                        msx = minx + oX * MoveP
                        msy = miny + oY * MoveP
                        msz1 = minz1 + oZ1 * MoveP
                        msz2 = minz2 + oZ2 * MoveP
                        Dim dotshaope1 As New ArrayList
                        dotshaope1.Add(msx)
                        dotshaope1.Add(msy)
                        dotshaope1.Add(msz1)
                        dotshaope1.Add(msz2)
                        dotshaope0.Add(dotshaope1)
                    Next
                    AllTrace.Add(dotshaope0)
                End If

                CuttingBridge = Nothing
                Dim cutting_flg As Boolean = False
                Dim KK As Int64 = 0

                ' An existing "CUTTING" block is found by PCode.Pipe.Name and removed before a new
                ' block named from PipeName is created.
                For Each ts As VectorDraw.Professional.vdPrimaries.vdBlock In DrawBox.BaseControl.ActiveDocument.Blocks
                    If UCase(ts.Name) = UCase(PCode.Pipe.Name & "CUTTING") Then
                        '削除するCuttingBridge()
                        CuttingBridge = ts
                        cutting_flg = True
                        I = KK
                        Exit For
                    End If
                    KK += 1
                Next
                If cutting_flg Then
                    DrawBox.BaseControl.ActiveDocument.Blocks.RemoveAt(I)
                    cutting_flg = False
                End If
                If Not cutting_flg Then
                    '作るCuttingBridge
                    CuttingBridge = DrawBox.BaseControl.ActiveDocument.Blocks.Add(PipeName & "CUTTING")
                    CuttingBridge.Origin = New VectorDraw.Geometry.gPoint(0, 0, 0)
                    CuttingBridge.Entities.EraseAll()
                    '描いている
                    Layers = General.CreateLayers(DrawBox)

                    ' Item 0 of each entry is its tag and becomes the Layer of every line drawn
                    ' for that entry.
                    For Each dotshaope0 As ArrayList In AllTrace
                        Dim C_tp As String = dotshaope0.Item(0)
                        For MoveP = 1 To dotshaope0.Count - 2
                            InRectangle = dotshaope0.Item(MoveP)
                            Dim dotshaope2 As ArrayList = dotshaope0.Item(MoveP + 1)

                            msx = InRectangle.Item(0)
                            PAng = InRectangle.Item(1) / Z_Val
                            BAng = InRectangle.Item(2)
                            CAng = InRectangle.Item(3)
                            Tmp_Angle = OR_Circ.AngToPoint(PAng)
                            Dim StartP As New xPoint(msx, Tmp_Angle.X, Tmp_Angle.Y)
                            ' Angle offset of the inner edge for the C tilt, with its sign taken
                            ' from C.
                            d1 = AngAndORIRToDA(Math.Abs(CAng), Z_Val, OutI)
                            If CAng > 0 Then
                                PAng = PAng - d1
                            Else
                                PAng = PAng + d1
                            End If
                            Tmp_Angle = IR_Circ.AngToPoint(PAng)
                            Dim Sx As New xPoint(msx - Math.Tan(BAng) * P_T, Tmp_Angle.X, Tmp_Angle.Y)

                            msx = dotshaope2.Item(0)
                            PAng = dotshaope2.Item(1) / Z_Val
                            BAng = dotshaope2.Item(2)
                            CAng = dotshaope2.Item(3)
                            Tmp_Angle = OR_Circ.AngToPoint(PAng)
                            Dim EndP As New xPoint(msx, Tmp_Angle.X, Tmp_Angle.Y)
                            d1 = AngAndORIRToDA(Math.Abs(CAng), Z_Val, OutI)
                            If CAng > 0 Then
                                PAng = PAng - d1
                            Else
                                PAng = PAng + d1
                            End If
                            Tmp_Angle = IR_Circ.AngToPoint(PAng)
                            ' Axis offset is tan(B) × P_T; with the default T = 1.0 and B = 0.2
                            ' rad it is about 0.20.
                            Dim EN As New xPoint(msx - Math.Tan(BAng) * P_T, Tmp_Angle.X, Tmp_Angle.Y)
                            EdgeS = New xLine(StartP, EndP)
                            EdgeS.Layer = C_tp
                            EdgeS.DrawToBlock(DrawBox, CuttingBridge)
                            If C_tp <> "SPACE" Then
                                EdgeS = New xLine(StartP, Sx)
                                EdgeS.Layer = C_tp
                                EdgeS.DrawToBlock(DrawBox, CuttingBridge)
                                EdgeS = New xLine(Sx, EN)
                                EdgeS.Layer = C_tp
                                EdgeS.DrawToBlock(DrawBox, CuttingBridge)
                            End If
                        Next
                    Next
                End If
                ' Only the block insert and the torch stay in the layout.
                DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.RemoveAll()

                CuttingBridge_Ins = New VectorDraw.Professional.vdFigures.vdInsert
                CuttingBridge_Ins.InsertionPoint = New VectorDraw.Geometry.gPoint(0, 0, 0)
                CuttingBridge_Ins.Block = CuttingBridge
                Tmp_Matrix = New VectorDraw.Geometry.Matrix
                Tmp_Matrix.RotateXMatrix(Math.PI / 2)
                CuttingBridge_Ins.Transformby(Tmp_Matrix)
                CuttingBridge_Ins.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
                CuttingBridge_Ins.setDocumentDefaults()
                DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(CuttingBridge_Ins)


                ' The "CuttingTools" block is created on first use and reused by later runs.
                CuttingTorch = CreateCuttingToolsBlock()
                CuttingTorch_Ins = New VectorDraw.Professional.vdFigures.vdInsert
                CuttingTorch_Ins.InsertionPoint = New VectorDraw.Geometry.gPoint(0, 0, Z_Val)
                CuttingTorch_Ins.Block = CuttingTorch
                Torch_Matrix = New VectorDraw.Geometry.Matrix
                Torch_Matrix.RotateYMatrix(Math.PI / 2)
                CuttingTorch_Ins.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
                CuttingTorch_Ins.setDocumentDefaults()
                DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(CuttingTorch_Ins)
                DrawBox.BaseControl.ActiveDocument.Redraw(True)
                VectorDraw.Professional.ActionUtilities.vdCommandAction.View3D_VISW(DrawBox.BaseControl.ActiveDocument)
                StartXYZ = New ArrayList
                StartXYZ.Add(0.0)
                StartXYZ.Add(0.0)
                StartXYZ.Add(0.0)
                StartXYZ.Add(0.0)
                For Each dotshaope0 As ArrayList In AllTrace
                    t_d = 0.0
                    t_c = 0.0
                    ' Frames start at item 1 because item 0 is the tag; a pose equal to the
                    ' previous one is skipped.
                    For MoveP = 1 To dotshaope0.Count - 1
                        InRectangle = dotshaope0.Item(MoveP)
                        msx = InRectangle.Item(0)
                        msy = InRectangle.Item(1) / Z_Val
                        msz1 = InRectangle.Item(2)
                        msz2 = InRectangle.Item(3)

                        oX = msx - StartXYZ.Item(0)
                        oY = msy - StartXYZ.Item(1)
                        oZ1 = msz1 - StartXYZ.Item(2)
                        oZ2 = msz2 - StartXYZ.Item(3)
                        t_d = t_d + oZ1
                        t_c = t_c + oZ2
                        If oX <> 0 Or oY <> 0 Or oZ1 <> 0 Or oZ2 <> 0 Then
                            StartXYZ = New ArrayList
                            StartXYZ.Add(msx)
                            StartXYZ.Add(msy)
                            StartXYZ.Add(msz1)
                            StartXYZ.Add(msz2)
                            Tmp_Matrix = New VectorDraw.Geometry.Matrix
                            ' Incremental transforms: the pipe turns by minus the angle change,
                            ' and the torch, moved to the origin, tilts by the B change about Y
                            ' and the C change about X before moving to (msx, 0, Z_Val).
                            Tmp_Matrix.RotateXMatrix(oY * -1)
                            CuttingBridge_Ins.Transformby(Tmp_Matrix)
                            CuttingTorch_Ins.InsertionPoint = New VectorDraw.Geometry.gPoint(0, 0, 0)
                            Torch_Matrix = New VectorDraw.Geometry.Matrix
                            Torch_Matrix.RotateYMatrix(oZ1)
                            Torch_Matrix.RotateXMatrix(oZ2)
                            CuttingTorch_Ins.Transformby(Torch_Matrix)
                            CuttingTorch_Ins.InsertionPoint = New VectorDraw.Geometry.gPoint(msx, 0, Z_Val)

                            CuttingBridge_Ins.Update()
                            CuttingTorch_Ins.Update()
                            DrawBox.BaseControl.ActiveDocument.Redraw(True)
                            ' DoEvents lets the Escape handler set ExitModeCut; Exit Try jumps
                            ' past the remaining frames to the closing prompt.
                            Application.DoEvents()
                            If ExitModeCut Then
                                ExitModeCut = False
                                Exit Try
                            End If
                            ' Same clamped frame delay as in ModeCut.
                            System.Threading.Thread.Sleep(CInt(Math.Min(Math.Max(0, 1000 - MySet.CutSimulateSpeed), 1000)))
                        End If
                    Next
                    ' The torch is replaced by a fresh insert at its start pose after each entry;
                    ' StartXYZ keeps the last B and C here, so the next entry's first tilt change
                    ' is measured from them.
                    CuttingTorch_Ins.Deleted = True
                    CuttingTorch_Ins = New VectorDraw.Professional.vdFigures.vdInsert
                    CuttingTorch_Ins.InsertionPoint = New VectorDraw.Geometry.gPoint(0, 0, Z_Val)
                    CuttingTorch_Ins.Block = CuttingTorch
                    Torch_Matrix = New VectorDraw.Geometry.Matrix
                    Torch_Matrix.RotateYMatrix(Math.PI / 2)
                    CuttingTorch_Ins.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
                    CuttingTorch_Ins.setDocumentDefaults()
                    DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(CuttingTorch_Ins)
                Next

            End If
        Catch ex As Exception

        End Try

        ' Panel comes back, and the prompt decides whether to return to the pipe drawing.
        Me.SplitContainer1.Panel1Collapsed = False
        If MsgBox(MyLanguage.GetString(10, 9, 11), MsgBoxStyle.YesNo, MyLanguage.GetString(10, 9, 10)) <> MsgBoxResult.Yes Then
            Me.ReDrawAll(True)
        End If
    End Sub

    Private Sub LeadInAndOutEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeadInAndOutEdit.Load

    End Sub

    ''' <summary>
    ''' Limits kerf keystrokes to digits, "." and Backspace; any other key is swallowed by setting
    ''' Handled.
    ''' </summary>
    Private Sub OffsetDis_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles KerfWidth.KeyPress
        Dim validString As String = "0123456789." & ControlChars.Back
        If validString.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Stores the kerf rounded to 3 decimals, so "1.23456" becomes 1.235, then saves; text that Val
    ''' cannot read becomes 0.
    ''' </summary>
    Private Sub KerfWidth_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles KerfWidth.LostFocus
        Me.GCTS.KerfWidth = Math.Round(Val(Me.KerfWidth.Text), 3)
        Me.GCTS.SaveMe()
    End Sub

    ''' <summary>
    ''' Selecting a row copies its check state into the shape's IsSaveGcode and highlights the
    ''' drawing insert that belongs to that shape.
    ''' </summary>
    Private Sub ShapeList_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShapeList.SelectedIndexChanged
        Dim NameStr As String = ""
        Dim I As Int64 = ShapeList.SelectedIndex
        If I >= 0 And I < PCode.Pipe.Shapes.Count Then
            Dim tmpPS As xPipeShape = PCode.Pipe.Shapes.Item(I)
            ' CheckState converts to Boolean: Unchecked gives False, while Checked and
            ' Indeterminate give True.
            tmpPS.IsSaveGcode = Me.ShapeList.GetItemCheckState(I)

            ' A Type 5 shape is cast to xNotch; its Director picks a backward search (ToStart) or
            ' a forward search for the nearest end cut, whose name is then highlighted instead.
            If tmpPS.Type = 5 Then
                Dim tmpBP As xNotch = tmpPS
                If tmpBP.Director = DirectorType.ToStart Then
                    For J As Int64 = I - 1 To 0 Step -1
                        tmpPS = PCode.Pipe.Shapes.Item(J)
                        If tmpPS.IsEndCut Then
                            Dim EC As xEndcut = tmpPS
                            NameStr = EC.ToString
                            Exit For
                        End If
                    Next
                Else
                    For J As Int64 = I + 1 To PCode.Pipe.Shapes.Count - 1
                        tmpPS = PCode.Pipe.Shapes.Item(J)
                        If tmpPS.IsEndCut Then
                            Dim EC As xEndcut = tmpPS
                            NameStr = EC.ToString
                            Exit For
                        End If
                    Next
                End If
            Else
                ' Other shapes highlight their own block, matched by ToString.
                NameStr = tmpPS.ToString
            End If

            ' An empty name, such as a notch with no end cut in its direction, leaves the
            ' highlights unchanged.
            If NameStr <> "" Then
                For J As Int64 = 0 To DrawBox.BaseControl.ActiveDocument.ActiveLayOut.Entities.Count - 1
                    ' Only vdInsert entities are compared, by block name against NameStr.
                    If DrawBox.BaseControl.ActiveDocument.ActiveLayOut.Entities.Item(J).GetType.Name = "vdInsert" Then
                        Dim DOD As VectorDraw.Professional.vdFigures.vdInsert = DrawBox.BaseControl.ActiveDocument.ActiveLayOut.Entities.Item(J)
                        If DOD.Block.Name = NameStr Then
                            DOD.HighLight = True
                            ' The matching insert is scaled by 1.25 on Y and Z, updated, then set
                            ' back to 1 and updated again, while its highlight flag stays on.
                            DOD.Xscale = 1
                            DOD.Yscale = 1.25
                            DOD.Zscale = 1.25
                            DOD.Update()
                            DOD.Xscale = 1
                            DOD.Yscale = 1
                            DOD.Zscale = 1
                            DOD.Update()
                        Else
                            ' Every other insert loses its highlight and is reset to unit scale.
                            DOD.HighLight = False

                            DOD.Xscale = 1
                            DOD.Yscale = 1
                            DOD.Zscale = 1
                            DOD.Update()
                        End If
                    End If
                Next
                DrawBox.BaseControl.ActiveDocument.Redraw(True)
            End If

        End If

    End Sub
End Class
