' A Windows Forms editor for one pipe held in NowPipe: it lists the pipe's shape features,
' previews the pipe in a VectorDraw control and saves it to a file whose path is kept in the
' window title. Add, Modify and Delete all end in FillingPipeShapes, which sorts the shapes,
' redraws the preview and rebuilds the list, so list positions stay equal to indexes in
' NowPipe.Shapes. Editing dialogs receive new objects built from the current pipe or shape, and
' their result is written back only when they return OK. ForReverse and Gcode open further MDI
' windows built from NowPipe.
Imports VectorDraw.Geometry
Imports VectorDraw.Professional.vdFigures
Imports VectorDraw.Professional.vdObjects
Imports VectorDraw.Professional.vdPrimaries
Imports VectorDraw.Professional.Constants
Imports VectorDraw.Serialize
Imports VectorDraw.Professional.Utilities
Imports VectorDraw.Professional.ActionUtilities

Public Class PipeDialog

    ''' <summary>
    ''' Reassigned from CreateLayers on every ReDrawAll.
    ''' </summary>
    Public Layers As New ArrayList

    ''' <summary>
    ''' Starting pipe, used until ReadPipeFile, the shape dialog, the data editor or the opener of a
    ''' reversed window replaces or reloads it.
    ''' </summary>
    Public NowPipe As New xPipe("Pipe1", 1, 114.3, 5, 1000, "Q235-A", 1, "")

#Region "系统操作"

    ''' <summary>
    ''' Returns True only when the file exists and ReadFile yields at least one item; NowPipe is
    ''' then loaded in place through FromStrings. Nothing here refreshes the list or preview, which
    ''' are built in PipeDialog_Load.
    ''' </summary>
    Public Function ReadPipeFile(ByVal FileName As String) As Boolean
        ReadPipeFile = False
        If IO.File.Exists(FileName) Then
            Dim PipeItems As New ArrayList
            PipeItems = ReadFile(FileName)
            If PipeItems.Count > 0 Then
                NowPipe.FromStrings(PipeItems)

                ReadPipeFile = True
            End If
        Else
            ReadPipeFile = False
        End If

    End Function
#End Region

    '添加一个断面
    Private Sub Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Add.Click

        ' The shape dialog works on a new pipe built from NowPipe, so NowPipe is reassigned only
        ' on OK; the list is refreshed either way.
        Dim sh As New ShapesSelect
        sh.NowPipe = New xPipe(NowPipe)
        If sh.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            NowPipe = sh.NowPipe
        End If

        FillingPipeShapes()

    End Sub

    ''' <summary>
    ''' The current selection is read before Items.Clear, because clearing the list resets
    ''' SelectedIndex.
    ''' </summary>
    Sub FillingPipeShapes()
        Dim i As Integer
        Dim p As New xPipeShape(114.3, 5, Math.PI / 2, 0)
        Dim NowIndex As Integer = 0
        NowIndex = PipeShapes.SelectedIndex
        ' Sorting before drawing and listing keeps list positions equal to the Shapes indexes that
        ' Modify, Delete and the selection handler use.
        NowPipe.ShapesSort(False)
        ReDrawAll(True)
        PipeShapes.Items.Clear()
        If NowPipe.Shapes.Count > 0 Then
            For i = 0 To NowPipe.Shapes.Count - 1
                p = CType(NowPipe.Shapes(i), xPipeShape)
                PipeShapes.Items.Add(p.ToString)
            Next i
        End If
        ' Clamps the old selection to the new list, e.g. selection 4 after a delete leaves 3
        ' shapes gives Min(Max(4,0),2) = 2; an empty list gives -1, which clears the selection,
        ' and setting it raises SelectedIndexChanged.
        NowIndex = Math.Min(Math.Max(NowIndex, 0), NowPipe.Shapes.Count - 1)
        PipeShapes.SelectedIndex = NowIndex
    End Sub

    ''' <summary>
    ''' Always asks whether to save; e.Cancel is never set, so answering No or cancelling the Save
    ''' As dialog still closes the window.
    ''' </summary>
    Private Sub PipeDialog_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If MsgBox(MyLanguage.GetString(6, 8, 1) + NowPipe.Name + MyLanguage.GetString(6, 8, 2), MsgBoxStyle.YesNo, MyLanguage.GetString(6, 8, 0)) = MsgBoxResult.Yes Then
            Save_Click(sender, e)
        End If
    End Sub

    Private Sub PipeDialog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Language is set first, then PipeDataEdit receives the same NowPipe object before the
        ' list and preview are built from it.
        SetLanguage()
        ' When DogCheck returns False, outside diameter and thickness are locked (the designer leaves them editable).
        If Not MyDog.DogCheck Then
            PipeDataEdit.PipeODLock = False
            PipeDataEdit.PipeTLock = False
        End If
        PipeDataEdit.NowPipe = NowPipe
        PipeDataEdit.SetData()

        FillingPipeShapes()
        vdCommandAction.View3D_VISW(DrawBox.BaseControl.ActiveDocument)

        ' The property grid panel follows the check state of the main window's menu item.
        ShowProperty(Main.ShowPropertyMenu.Checked)

        DrawBox.BaseControl.ActiveDocument.osnapMode = OsnapMode.END
    End Sub

    Private Sub SetLanguage()
        Me.PipeDataEdit.SetLanguage()
        Gcode.Text = MyLanguage.GetString(6, 4, 1)
        ForReverse.Text = MyLanguage.GetString(6, 4, 2)
        Save.Text = MyLanguage.GetString(6, 4, 3)
        PipeShapesStr.Text = MyLanguage.GetString(6, 4, 5)
        Add.Text = MyLanguage.GetString(6, 4, 10)
        Modify.Text = MyLanguage.GetString(6, 4, 11)
        Delete.Text = MyLanguage.GetString(6, 4, 12)
        ShowPlan.Text = MyLanguage.GetString(6, 4, 20)
        Show3d.Text = MyLanguage.GetString(6, 4, 21)
        ShowWithBevel.Text = MyLanguage.GetString(6, 4, 30)
    End Sub


    ''' <summary>
    ''' Walks up from the property grid to its SplitterPanel and that panel's SplitContainer,
    ''' collapsing Panel1 when B is False; the CType casts throw if the grid is not placed that way.
    ''' </summary>
    Sub ShowProperty(ByVal B As Boolean)
        Dim spGrid As SplitterPanel = CType(DrawBox.vdGrid.Parent, SplitterPanel)
        Dim spMdi As SplitContainer = CType(spGrid.GetContainerControl(), SplitContainer)
        spMdi.Panel1Collapsed = Not B
    End Sub

    '保存管型文件
    Sub Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Save.Click
        ' The title holds the file path, so an existing path is overwritten directly; a new pipe
        ' or a reversed window titled with "-Rev" goes through SaveAs.
        If IO.File.Exists(Me.Text) Then
            NowPipe.SaveMe(Me.Text)
        Else
            SaveAs()
        End If
    End Sub

    ''' <summary>
    ''' Cancelling changes nothing; on OK the chosen path becomes the title, so later saves
    ''' overwrite it without asking.
    ''' </summary>
    Sub SaveAs()
        Dim sf As New SaveFileDialog
        sf.Filter = MyLanguage.GetString(6, 5, 1)
        sf.Title = MyLanguage.GetString(6, 5, 2)
        sf.CheckPathExists = True
        sf.FileName = NowPipe.Name
        If sf.ShowDialog() = DialogResult.OK Then
            NowPipe.SaveMe(sf.FileName)
            Me.Text = sf.FileName
        End If
    End Sub

    Private Sub Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Modify.Click
        ' Valid because FillingPipeShapes adds list items in NowPipe.Shapes order.
        Dim Index As Integer = PipeShapes.SelectedIndex
        If Index < 0 Then Exit Sub
        Dim ps As xPipeShape = CType(NowPipe.Shapes(Index), xPipeShape)
        ' Each Type value picks its editor and casts to the matching shape class; the editor gets
        ' a new shape built from the selected one, and only on OK is the result put back at the
        ' same index by RemoveAt then Insert. A Type outside 1 to 8 opens nothing, but the list is
        ' still refreshed.
        Select Case ps.Type
            Case 1 '1：端头切割
                Dim et As New EndCutEdit
                et.NowShape = New xEndcut(CType(ps, xEndcut))
                If et.ShowDialog(Me) = DialogResult.OK Then
                    ps = et.NowShape
                    NowPipe.Shapes.RemoveAt(Index)
                    NowPipe.Shapes.Insert(Index, ps)
                End If
            Case 5 '5：开槽
                Dim et As New NotchEdit
                et.NowShape = New xNotch(CType(ps, xNotch))
                If et.ShowDialog(Me) = DialogResult.OK Then
                    ps = et.NowShape
                    NowPipe.Shapes.RemoveAt(Index)
                    NowPipe.Shapes.Insert(Index, ps)
                End If
            Case 3 '3：开孔
                Dim et As New OpenEdit
                et.NowShape = New xOpen(CType(ps, xOpen))
                If et.ShowDialog(Me) = DialogResult.OK Then
                    ps = et.NowShape
                    NowPipe.Shapes.RemoveAt(Index)
                    NowPipe.Shapes.Insert(Index, ps)
                End If
            Case 4 '4：贯穿
                Dim et As New PenetrationEdit
                et.NowShape = New xPenetration(CType(ps, xPenetration))
                If et.ShowDialog(Me) = DialogResult.OK Then
                    ps = et.NowShape
                    NowPipe.Shapes.RemoveAt(Index)
                    NowPipe.Shapes.Insert(Index, ps)
                End If
            Case 2 '2：流入
                Dim et As New SitEdit
                et.NowShape = New xSit(CType(ps, xSit))
                If et.ShowDialog(Me) = DialogResult.OK Then
                    ps = et.NowShape
                    NowPipe.Shapes.RemoveAt(Index)
                    NowPipe.Shapes.Insert(Index, ps)
                End If
            Case 6 '6：三通
                Dim et As New ThreeplyEdit
                et.NowShape = New xThreeply(CType(ps, xThreeply))
                If et.ShowDialog(Me) = DialogResult.OK Then
                    ps = et.NowShape
                    NowPipe.Shapes.RemoveAt(Index)
                    NowPipe.Shapes.Insert(Index, ps)
                End If
            Case 7 '7：鞍座
                Dim et As New TrevetEdit
                et.NowShape = New xTrevet(CType(ps, xTrevet))
                If et.ShowDialog(Me) = DialogResult.OK Then
                    ps = et.NowShape
                    NowPipe.Shapes.RemoveAt(Index)
                    NowPipe.Shapes.Insert(Index, ps)
                End If
            Case 8 '8：花型
                Dim et As New FlowerEdit
                et.NowShape = New xFlower(CType(ps, xFlower))
                If et.ShowDialog(Me) = DialogResult.OK Then
                    ps = et.NowShape
                    NowPipe.Shapes.RemoveAt(Index)
                    NowPipe.Shapes.Insert(Index, ps)
                End If
        End Select
        FillingPipeShapes()
    End Sub

    Private Sub Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Delete.Click
        Dim Index As Integer = PipeShapes.SelectedIndex
        If Index < 0 Then Exit Sub
        Dim ps As xPipeShape = CType(NowPipe.Shapes(Index), xPipeShape)
        Dim ret As MsgBoxResult
        ' The prompt shows the shape's ToString; the list and preview are rebuilt even when the
        ' user answers No.
        ret = MsgBox(MyLanguage.GetString(6, 6, 1) + ps.ToString + MyLanguage.GetString(6, 6, 2), MsgBoxStyle.YesNo, MyLanguage.GetString(6, 6, 0))
        If ret = MsgBoxResult.Yes Then
            NowPipe.Shapes.RemoveAt(Index)
        End If

        FillingPipeShapes()
    End Sub

#Region "一些自己添加的事件"

    ''' <summary>
    ''' Clears every entity of the action layout, rebuilds the layers and draws the pipe again; only
    ''' Show3d chooses between Draw3D and DrawMe, and ShowWithBevel is passed to both. Any exception
    ''' is swallowed, leaving the view as far as it got without a message.
    ''' </summary>
    Private Sub ReDrawAll(Optional ByVal IsZoomAll As Boolean = False)
        Try
            DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.RemoveAll()
            Layers = CreateLayers(DrawBox)
            If Me.Show3d.Checked Then
                NowPipe.Draw3D(DrawBox, ShowWithBevel.Checked)
            Else
                NowPipe.DrawMe(DrawBox, ShowWithBevel.Checked)
            End If
            DrawBox.BaseControl.Focus()
            If IsZoomAll Then
                DrawBox.BaseControl.ActiveDocument.ZoomAll()
            End If
            DrawBox.BaseControl.ActiveDocument.Redraw(True)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ShowPlan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowPlan.CheckedChanged
        ReDrawAll(True)
    End Sub

    Private Sub Show3d_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Show3d.CheckedChanged
        ReDrawAll(True)
    End Sub

    Private Sub ShowWithBevel_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowWithBevel.CheckedChanged
        ' Redraws without ZoomAll, so the current view is kept when only the bevel display
        ' changes.
        ReDrawAll()
    End Sub

    Private Sub ForReverse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ForReverse.Click
        Dim pfrv As New PipeDialog
        pfrv.MdiParent = Me.MdiParent
        ' NowPipe is set before Show so the new window's Load hands the reversed pipe to its own
        ' editor and list.
        pfrv.NowPipe = NowPipe.Reverse
        pfrv.Text = Me.Text + "-Rev"
        pfrv.WindowState = FormWindowState.Maximized
        pfrv.Show()
    End Sub

    ''' <summary>
    ''' Takes the data editor's pipe as NowPipe but keeps the current Shapes list, because shapes
    ''' are edited in this form; the preview is redrawn only when outside diameter or thickness
    ''' differ, so a change to the name alone skips it.
    ''' </summary>
    Private Sub PipeDataEdit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PipeDataEdit.Leave
        Dim chod As Boolean = True
        Dim p As xPipe = PipeDataEdit.NowPipe
        If p.OutsideDiameter = NowPipe.OutsideDiameter And p.Thickness = NowPipe.Thickness Then
            chod = False
        End If
        p.Shapes = NowPipe.Shapes
        NowPipe = p
        If chod Then ReDrawAll()
    End Sub

    Private Sub PipeShapes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PipeShapes.SelectedIndexChanged
        Dim Hn As String = ""
        Dim k As Long = PipeShapes.SelectedIndex
        If k >= 0 And k < NowPipe.Shapes.Count Then
            Dim p As xPipeShape = CType(NowPipe.Shapes(k), xPipeShape)
            ' For a notch (Type 5) the highlight goes to the nearest end cut in its Director's
            ' direction: ToStart searches backwards from k-1, any other direction forwards from
            ' k+1. With no end cut found Hn stays empty and the drawing is left as it is.
            If p.Type = 5 Then
                If CType(p, xNotch).Director = DirectorType.ToStart Then
                    For i = k - 1 To 0 Step -1
                        p = CType(NowPipe.Shapes(i), xPipeShape)
                        If p.IsEndCut Then
                            Hn = CType(p, xEndcut).ToString
                            Exit For
                        End If
                    Next i
                Else
                    For i = k + 1 To NowPipe.Shapes.Count - 1
                        p = CType(NowPipe.Shapes(i), xPipeShape)
                        If p.IsEndCut Then
                            Hn = CType(p, xEndcut).ToString
                            Exit For
                        End If
                    Next i
                End If
            Else
                Hn = p.ToString
            End If
            If Hn <> "" Then
                ' Inserts are matched by block name against Hn; the match is highlighted and all
                ' other inserts are unhighlighted and reset to unit scale.
                For i = 0 To DrawBox.BaseControl.ActiveDocument.ActiveLayOut.Entities.Count - 1
                    If DrawBox.BaseControl.ActiveDocument.ActiveLayOut.Entities(i).GetType.Name = "vdInsert" Then
                        Dim vp As vdInsert = CType(DrawBox.BaseControl.ActiveDocument.ActiveLayOut.Entities(i), vdInsert)
                        If vp.Block.Name = Hn Then
                            vp.HighLight = True
                            ' Y and Z scales go to 1.25 and are updated, then return to 1 and are
                            ' updated again, so the matching insert ends at unit scale.
                            vp.Xscale = 1.0
                            vp.Yscale = 1.25
                            vp.Zscale = 1.25
                            vp.Update()
                            vp.Xscale = 1.0
                            vp.Yscale = 1.0
                            vp.Zscale = 1.0
                            vp.Update()
                        Else
                            vp.HighLight = False
                            vp.Xscale = 1.0
                            vp.Yscale = 1.0
                            vp.Zscale = 1.0
                            vp.Update()
                        End If
                    End If
                Next i
                DrawBox.BaseControl.ActiveDocument.Redraw(True)
            End If
        End If
    End Sub

    Private Sub Gcode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Gcode.Click
        Dim pc As New PipeGcodeDialog
        pc.MdiParent = Me.MdiParent
        ' The G-code window gets a new pipe built from NowPipe and opens in the same MDI parent.
        pc.PCode.Pipe = New xPipe(NowPipe)
        If MsgBox(MyLanguage.GetString(6, 7, 1), MsgBoxStyle.YesNo, MyLanguage.GetString(6, 7, 0)) = MsgBoxResult.Yes Then
            ' On Yes an xPipeInsert built on NowPipe runs DownToBottom with MySet.PipeSpace;
            ' DisWithSP is shown negated, and its Shapes replace those of the pipe handed to the
            ' G-code window.
            Dim neworigin As New xPipeInsert
            neworigin.BasePipe = NowPipe
            neworigin.DownToBottom(MySet.PipeSpace)
            MsgBox(MyLanguage.GetString(6, 7, 6) + (neworigin.DisWithSP * -1.0).ToString + MyLanguage.GetString(6, 7, 7), MsgBoxStyle.Information, MyLanguage.GetString(6, 7, 5))
            pc.PCode.Pipe.Shapes = neworigin.Shapes
        End If

        pc.Text = "Gcode For " + NowPipe.Name
        pc.WindowState = FormWindowState.Maximized
        pc.Show()
    End Sub

    Private Sub PipeDataEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PipeDataEdit.Load

    End Sub
#End Region

End Class
