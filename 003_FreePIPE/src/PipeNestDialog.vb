' Runs a three-tab pipe nesting dialog: stock pipe materials, pipe parts loaded from files, and
' the nested result shown as a tree. Every list, handler and save reads and writes the one
' xPipeNest held in _PipeNests, so each tab's view is rebuilt from that model after any change.
' Selecting a row or tree node clears the VectorDraw document in DrawBox, recreates layers, draws
' the chosen pipes and switches to a 3D view. The tree is built in the same order as
' _PipeNests.SingnPipes and each entry's Pipes, and the handlers find model objects by node index.
' A nest is saved to the path kept in the window title, or through a Save As prompt when that path
' does not exist.
Imports VectorDraw.Geometry
Imports VectorDraw.Professional.vdCollections
Imports VectorDraw.Professional.vdObjects
Imports VectorDraw.Serialize
Imports VectorDraw.Professional.Constants
Imports VectorDraw.Professional.vdFigures
Imports VectorDraw.Professional.vdPrimaries
Imports VectorDraw.Professional.ComponentModel

Public Class PipeNestDialog
    ''' <summary>
    ''' Receives the result of CreateLayers each time the preview is rebuilt, so it always refers to
    ''' the layers of the latest drawing.
    ''' </summary>
    Public Layers As New ArrayList

    ''' <summary>
    ''' The shared model behind all three tabs; it starts as a new xPipeNest so the list builders
    ''' can read its collections before any file is loaded.
    ''' </summary>
    Dim _PipeNests As New xPipeNest


    ''' <summary>
    ''' The setter ignores Nothing, so the field cannot be set to null through this property. Only
    ''' the material list is refreshed here; the parts list is refreshed later by
    ''' SetPipePartListItems, for example on GotFocus.
    ''' </summary>
    Public Property PipeNests() As xPipeNest
        Get
            Return _PipeNests
        End Get
        Set(ByVal value As xPipeNest)
            If Not value Is Nothing Then
                _PipeNests = value
                SetPipeMaterialListItems()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The eight columns line up with the cells SetSuitablePipeListItems adds: row number, name,
    ''' outside diameter, thickness, material name, length, quantity and note. Adding or reordering
    ''' a column means changing both methods together.
    ''' </summary>
    Public Sub SetSuitablePipeListColumns()
        SuitablePipeList.Columns.Clear()
        SuitablePipeList.Columns.Add(MyLanguage.GetString(8, 6, 1), 35, HorizontalAlignment.Center)
        SuitablePipeList.Columns.Add(MyLanguage.GetString(8, 6, 2), 80, HorizontalAlignment.Center)
        SuitablePipeList.Columns.Add(MyLanguage.GetString(8, 6, 3), 60, HorizontalAlignment.Center)
        SuitablePipeList.Columns.Add(MyLanguage.GetString(8, 6, 4), 50, HorizontalAlignment.Center)
        SuitablePipeList.Columns.Add(MyLanguage.GetString(8, 6, 5), 50, HorizontalAlignment.Center)
        SuitablePipeList.Columns.Add(MyLanguage.GetString(8, 6, 6), 40, HorizontalAlignment.Center)
        SuitablePipeList.Columns.Add(MyLanguage.GetString(8, 6, 7), 30, HorizontalAlignment.Center)
        SuitablePipeList.Columns.Add(MyLanguage.GetString(8, 6, 8), 100, HorizontalAlignment.Center)
    End Sub

    ''' <summary>
    ''' Rebuilds the suitable-pipe rows from the list passed in and keeps the selection near the row
    ''' the user had before. The In_Pipes list is only read.
    ''' </summary>
    Public Sub SetSuitablePipeListItems(ByRef In_Pipes As ArrayList)
        On Error Resume Next

        Dim I As Long
        Dim Item As ListViewItem
        Dim TmpPipe As xPipe
        Dim lastindex As Integer
        ' If rows exist but none is selected, reading SelectedIndices(0) raises an error that On
        ' Error Resume Next skips, so lastindex keeps 0 and the clear still runs.
        If SuitablePipeList.Items.Count > 0 Then
            lastindex = SuitablePipeList.SelectedIndices(0)
            SuitablePipeList.Items.Clear()
        Else
            lastindex = 0
        End If

        If In_Pipes.Count > 0 Then
            For I = 0 To In_Pipes.Count - 1
                TmpPipe = In_Pipes(I)
                Item = New ListViewItem
                With Item
                    ' Row numbers are 1-based for display, while list and model indexes stay
                    ' 0-based.
                    .Text = CStr(I + 1)
                    .SubItems.Add(TmpPipe.Name)
                    .SubItems.Add(TmpPipe.OutsideDiameter.ToString)
                    .SubItems.Add(TmpPipe.Thickness.ToString)
                    .SubItems.Add(TmpPipe.Material.Name)
                    .SubItems.Add(TmpPipe.Length.ToString)
                    .SubItems.Add(TmpPipe.Quantity)
                    .SubItems.Add(TmpPipe.Note)
                End With
                SuitablePipeList.Items.Add(Item)
            Next
            ' Clamps the old selection into the new row range. For example, if row 5 was selected
            ' and only 3 pipes remain, Min(Max(0, 5), 2) gives 2, so the last row is selected.
            lastindex = Math.Min(Math.Max(0, lastindex), In_Pipes.Count - 1)
            SuitablePipeList.Items(lastindex).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Uses the same headers and widths as the suitable-pipe list, because both lists show xPipe
    ''' rows with the same eight cells.
    ''' </summary>
    Public Sub SetPipePartListColumns()
        PipeList.Columns.Clear()
        PipeList.Columns.Add(MyLanguage.GetString(8, 6, 1), 35, HorizontalAlignment.Center)
        PipeList.Columns.Add(MyLanguage.GetString(8, 6, 2), 80, HorizontalAlignment.Center)
        PipeList.Columns.Add(MyLanguage.GetString(8, 6, 3), 60, HorizontalAlignment.Center)
        PipeList.Columns.Add(MyLanguage.GetString(8, 6, 4), 50, HorizontalAlignment.Center)
        PipeList.Columns.Add(MyLanguage.GetString(8, 6, 5), 50, HorizontalAlignment.Center)
        PipeList.Columns.Add(MyLanguage.GetString(8, 6, 6), 40, HorizontalAlignment.Center)
        PipeList.Columns.Add(MyLanguage.GetString(8, 6, 7), 30, HorizontalAlignment.Center)
        PipeList.Columns.Add(MyLanguage.GetString(8, 6, 8), 100, HorizontalAlignment.Center)
    End Sub

    ''' <summary>
    ''' Rebuilds the parts list from _PipeNests.Pipes. Each row's position matches the index into
    ''' Pipes, and PipeList_Click, DeletePipePart_Click and ModifyPipePart_Click depend on that.
    ''' </summary>
    Public Sub SetPipePartListItems()
        On Error Resume Next

        Dim I As Long
        Dim Item As ListViewItem
        Dim TmpPipe As xPipe
        Dim lastindex As Integer
        ' Saves the current selection before clearing. An empty selection leaves lastindex at 0,
        ' as in SetSuitablePipeListItems.
        If PipeList.Items.Count > 0 Then
            lastindex = PipeList.SelectedIndices(0)
            PipeList.Items.Clear()
        Else
            lastindex = 0
        End If

        If _PipeNests.Pipes.Count > 0 Then
            For I = 0 To _PipeNests.Pipes.Count - 1
                TmpPipe = _PipeNests.Pipes(I)
                Item = New ListViewItem
                With Item
                    .Text = CStr(I + 1)
                    .SubItems.Add(TmpPipe.Name)
                    .SubItems.Add(TmpPipe.OutsideDiameter.ToString)
                    .SubItems.Add(TmpPipe.Thickness.ToString)
                    .SubItems.Add(TmpPipe.Material.Name)
                    .SubItems.Add(TmpPipe.Length.ToString)
                    .SubItems.Add(TmpPipe.Quantity)
                    .SubItems.Add(TmpPipe.Note)
                End With
                PipeList.Items.Add(Item)
            Next
            ' Reselects the same position, or the nearest one that still exists. After deleting
            ' the last of 4 parts, the old index 3 becomes 2.
            lastindex = Math.Min(Math.Max(0, lastindex), _PipeNests.Pipes.Count - 1)
            PipeList.Items(lastindex).Selected = True
        End If

    End Sub

    ''' <summary>
    ''' Seven columns instead of eight: material rows have no name cell, so the material name sits
    ''' in the fourth column here.
    ''' </summary>
    Public Sub SetPipeMaterialListColumns()
        PipeMaterialList.Columns.Clear()
        PipeMaterialList.Columns.Add(MyLanguage.GetString(8, 5, 1), 35, HorizontalAlignment.Center)
        PipeMaterialList.Columns.Add(MyLanguage.GetString(8, 5, 2), 60, HorizontalAlignment.Center)
        PipeMaterialList.Columns.Add(MyLanguage.GetString(8, 5, 3), 50, HorizontalAlignment.Center)
        PipeMaterialList.Columns.Add(MyLanguage.GetString(8, 5, 4), 50, HorizontalAlignment.Center)
        PipeMaterialList.Columns.Add(MyLanguage.GetString(8, 5, 5), 40, HorizontalAlignment.Center)
        PipeMaterialList.Columns.Add(MyLanguage.GetString(8, 5, 6), 30, HorizontalAlignment.Center)
        PipeMaterialList.Columns.Add(MyLanguage.GetString(8, 5, 7), 100, HorizontalAlignment.Center)
    End Sub

    ''' <summary>
    ''' Rebuilds the material list from _PipeNests.PipeMaterials in model order.
    ''' PipeMaterialList_Click, ModifyPipe_Click and DeletePipe_Click map the selected row straight
    ''' to that index.
    ''' </summary>
    Public Sub SetPipeMaterialListItems()
        On Error Resume Next

        Dim I As Long
        Dim Item As ListViewItem
        Dim TmpPipe As xPipeMaterial
        Dim lastindex As Integer

        ' As in the other list builders, a missing selection leaves lastindex at 0 because of On
        ' Error Resume Next.
        If PipeMaterialList.Items.Count > 0 Then
            lastindex = PipeMaterialList.SelectedIndices(0)
            PipeMaterialList.Items.Clear()
        Else
            lastindex = 0
        End If


        If _PipeNests.PipeMaterials.Count > 0 Then
            For I = 0 To _PipeNests.PipeMaterials.Count - 1
                TmpPipe = _PipeNests.PipeMaterials(I)
                Item = New ListViewItem
                With Item
                    .Text = CStr(I + 1)
                    .SubItems.Add(TmpPipe.OutsideDiameter.ToString)
                    .SubItems.Add(TmpPipe.Thickness.ToString)
                    .SubItems.Add(TmpPipe.Material.Name)
                    .SubItems.Add(TmpPipe.Length.ToString)
                    .SubItems.Add(TmpPipe.Quantity.ToString)
                    .SubItems.Add(TmpPipe.Note)
                End With
                PipeMaterialList.Items.Add(Item)
            Next

            ' Keeps a valid selection after a delete. Removing row 2 of 2 moves the selection to
            ' row 1 (index 0).
            lastindex = Math.Min(Math.Max(0, lastindex), _PipeNests.PipeMaterials.Count - 1)
            PipeMaterialList.Items(lastindex).Selected = True

        End If
    End Sub

    ''' <summary>
    ''' Offers a save only when the model holds any material or part. Answering Yes runs the same
    ''' path as the Save button, so an untitled nest opens the Save As dialog before the form
    ''' closes.
    ''' </summary>
    Private Sub PipeNestDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If (_PipeNests.PipeMaterials.Count > 0) Or (_PipeNests.Pipes.Count > 0) Then
            If MsgBox(MyLanguage.GetString(8, 4, 51), MsgBoxStyle.YesNo, MyLanguage.GetString(8, 4, 50)) = MsgBoxResult.Yes Then
                SaveMe_Click(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the parts list whenever the form regains focus, so parts changed elsewhere, such
    ''' as by a nesting run, show up here.
    ''' </summary>
    Private Sub PipeNestDialog_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        SetPipePartListItems()
    End Sub

    ''' <summary>
    ''' Columns are created before rows, so every cell added by the item builders has a header to
    ''' sit under.
    ''' </summary>
    Private Sub PipeNestDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        SetLanguage()
        SetPipeMaterialListColumns()
        SetPipePartListColumns()
        SetSuitablePipeListColumns()
        SetPipeMaterialListItems()
        SetPipePartListItems()

        ' Seeds both editors with default pipes so they show valid values before the user picks
        ' anything.
        PipeDataPanel.NowPipe = New xPipe("PipeMaterial1", 1, 114.3, 5, 6000, "Q235-A", 1, "")
        PipeDataPanel.SetData()
        PipePartEdit.NowPipe = New xPipe("Pipe1", 1, 114.3, 5, 1000, "Q235-A", 1, "")
        PipePartEdit.SetData()

        ' Starts a fresh drawing document; every preview later clears only the entities of this
        ' document's layout.
        DrawBox.BaseControl.ActiveDocument.[New]()
        ' Matches the property grid's visibility to the main window's menu check state.
        ShowProperty(Main.ShowPropertyMenu.Checked)
        ' Sets object snapping in the preview to endpoints.
        DrawBox.BaseControl.ActiveDocument.osnapMode = OsnapMode.END

    End Sub

    ''' <summary>
    ''' Pulls every caption from MyLanguage by numeric keys, including the child editors through
    ''' their own SetLanguage, so labels follow the current language.
    ''' </summary>
    Private Sub SetLanguage()
        Me.Text = MyLanguage.GetString(8, 0, 0)
        SelectTable.TabPages(0).Text = MyLanguage.GetString(8, 1, 0)
        SelectTable.TabPages(1).Text = MyLanguage.GetString(8, 2, 0)
        SelectTable.TabPages(2).Text = MyLanguage.GetString(8, 3, 0)
        PipeDataPanel.SetLanguage()
        PipePartEdit.SetLanguage()

        PipeMaterialBox.Text = MyLanguage.GetString(8, 1, 1)
        AddPipe.Text = MyLanguage.GetString(8, 1, 2)
        ModifyPipe.Text = MyLanguage.GetString(8, 1, 3)
        DeletePipe.Text = MyLanguage.GetString(8, 1, 4)
        SaveMe.Text = MyLanguage.GetString(8, 1, 5)
        SuitablePipeListBox.Text = MyLanguage.GetString(8, 1, 6)

        AddPipePart.Text = MyLanguage.GetString(8, 2, 1)
        DeletePipePart.Text = MyLanguage.GetString(8, 2, 2)
        ModifyPipePart.Text = MyLanguage.GetString(8, 2, 3)

        StartNest.Text = MyLanguage.GetString(8, 3, 1)
        SaveNested.Text = MyLanguage.GetString(8, 3, 3)
        PipeDataBox.Text = MyLanguage.GetString(8, 3, 10)
        PipeNameStr.Text = MyLanguage.GetString(8, 3, 11)
        DisWithSPStr.Text = MyLanguage.GetString(8, 3, 12)
        RotationStr.Text = MyLanguage.GetString(8, 3, 13)
        IsReverse.Text = MyLanguage.GetString(8, 3, 14)
        NoteStr.Text = MyLanguage.GetString(8, 3, 15)
        Modify.Text = MyLanguage.GetString(8, 3, 20)
        Delete.Text = MyLanguage.GetString(8, 3, 21)

    End Sub

    ''' <summary>
    ''' Collapses Panel1 of the SplitContainer that holds the preview's property grid when B is
    ''' False, and shows it when B is True.
    ''' </summary>
    Public Sub ShowProperty(ByVal B As Boolean)
        Dim tmpSplitter As SplitterPanel = DrawBox.vdGrid.Parent
        Dim tmpContainer As SplitContainer = tmpSplitter.GetContainerControl
        tmpContainer.Panel1Collapsed = Not B
    End Sub

    ''' <summary>
    ''' Adds the pipe in PipeDataPanel as stock material, or merges it into a matching entry. A
    ''' match needs equal outside diameter, thickness, length and material name.
    ''' </summary>
    Private Sub AddPipe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddPipe.Click
        Dim bIsMatch As Boolean = False
        Dim TmpMaterial, TmpMaterial2 As xPipeMaterial
        TmpMaterial = New xPipeMaterial(PipeDataPanel.NowPipe)
        For Each TmpMaterial2 In _PipeNests.PipeMaterials
            If TmpMaterial.OutsideDiameter = TmpMaterial2.OutsideDiameter And _
            TmpMaterial.Thickness = TmpMaterial2.Thickness And _
            TmpMaterial.Length = TmpMaterial2.Length And _
            (TmpMaterial.Material.Name = TmpMaterial2.Material.Name) Then
                ' Merging raises the existing quantity rather than adding a row. An existing entry
                ' with quantity 2 plus a new one with quantity 1 ends with quantity 3.
                TmpMaterial2.Quantity += TmpMaterial.Quantity
                bIsMatch = True
                Exit For
            End If
        Next
        If Not bIsMatch Then
            _PipeNests.PipeMaterials.Add(TmpMaterial)
            ' Assigns the list back to its own property, so whatever the property setter does runs
            ' again after the change.
            _PipeNests.PipeMaterials = _PipeNests.PipeMaterials
        End If
        SetPipeMaterialListItems()
        ' Only a new entry is selected; it is always appended, so it sits at the last index. After
        ' a merge the list builder's restored selection stays.
        If Not bIsMatch Then
            PipeMaterialList.Items.Item(_PipeNests.PipeMaterials.Count - 1).Selected = True
        End If
    End Sub


    ''' <summary>
    ''' Shows the selected material in the editor, lists the parts that suit it, and draws it.
    ''' </summary>
    Private Sub PipeMaterialList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PipeMaterialList.Click
        On Error Resume Next
        If _PipeNests.PipeMaterials.Count > 0 Then
            Dim Item As Integer = PipeMaterialList.SelectedIndices(0)
            ' Clamps the row index into the model's range; a missing selection is skipped by On
            ' Error Resume Next and the index falls back to 0.
            Item = Math.Min(Math.Max(Item, 0), _PipeNests.PipeMaterials.Count - 1)

            Dim TmpMaterial As xPipeMaterial
            TmpMaterial = _PipeNests.PipeMaterials(Item)
            ' The editor receives the pipe produced by ToPipe from the material, so later edits in
            ' PipeDataPanel only reach the model through ModifyPipe_Click.
            PipeDataPanel.NowPipe = TmpMaterial.ToPipe

            ' Fills the lower list with the pipes _PipeNests.SuitablePipes returns for this
            ' material.
            SetSuitablePipeListItems(_PipeNests.SuitablePipes(TmpMaterial))

            DrawAll(PipeDataPanel.NowPipe)

        End If
    End Sub


    ''' <summary>
    ''' Replaces the preview with a single pipe. The old entities are removed and layers recreated
    ''' first so earlier drawings do not stay on screen. The view is then zoomed to fit and switched
    ''' to 3D.
    ''' </summary>
    Private Sub DrawAll(ByRef Np As xPipe)
        DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.RemoveAll()
        Layers = CreateLayers(DrawBox)
        Np.Draw3D(DrawBox, True)
        DrawBox.BaseControl.Focus()
        DrawBox.BaseControl.ActiveDocument.ZoomAll()
        DrawBox.BaseControl.ActiveDocument.Redraw(True)
        VectorDraw.Professional.ActionUtilities.vdCommandAction.View3D_VISW(DrawBox.BaseControl.ActiveDocument)
    End Sub

    ''' <summary>
    ''' Copies every field from the editor's pipe into the selected material after the user
    ''' confirms.
    ''' </summary>
    Private Sub ModifyPipe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifyPipe.Click
        On Error Resume Next
        If _PipeNests.PipeMaterials.Count > 0 Then
            Dim Item As Integer = PipeMaterialList.SelectedIndices(0)
            ' Guards the index explicitly, unlike the list-click handlers, which clamp it.
            If Item >= 0 And Item < _PipeNests.PipeMaterials.Count Then
                Dim Tmp As xPipeMaterial = _PipeNests.PipeMaterials(Item)
                If MsgBox(MyLanguage.GetString(8, 4, 2), _
                          MsgBoxStyle.YesNo, MyLanguage.GetString(8, 4, 1)) = _
                          MsgBoxResult.Yes Then
                    Tmp.OutsideDiameter = PipeDataPanel.NowPipe.OutsideDiameter
                    Tmp.Thickness = PipeDataPanel.NowPipe.Thickness
                    Tmp.Material = PipeDataPanel.NowPipe.Material
                    Tmp.Length = PipeDataPanel.NowPipe.Length
                    Tmp.Quantity = PipeDataPanel.NowPipe.Quantity
                    Tmp.Note = PipeDataPanel.NowPipe.Note
                    ' Reassigns the list to its own property after the edit, as AddPipe_Click
                    ' does, before the rows are rebuilt.
                    _PipeNests.PipeMaterials = _PipeNests.PipeMaterials
                    SetPipeMaterialListItems()
                End If
            End If
        End If
        ' Runs after every click, whether or not the user confirmed or anything was selected.
        _PipeNests.SplitToSingn()
    End Sub

    ''' <summary>
    ''' Removes the selected material after confirmation. The rebuilt list then reselects a nearby
    ''' row.
    ''' </summary>
    Private Sub DeletePipe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeletePipe.Click
        On Error Resume Next
        If _PipeNests.PipeMaterials.Count > 0 Then
            Dim Item As Integer = PipeMaterialList.SelectedIndices(0)
            If Item >= 0 And Item < _PipeNests.PipeMaterials.Count Then
                Dim Tmp As xPipeMaterial = _PipeNests.PipeMaterials(Item)
                If MsgBox(MyLanguage.GetString(8, 4, 6), MsgBoxStyle.YesNo, MyLanguage.GetString(8, 4, 5)) = MsgBoxResult.Yes Then
                    ' Removing by index is valid because list rows and PipeMaterials share the
                    ' same order.
                    _PipeNests.PipeMaterials.RemoveAt(Item)
                    _PipeNests.PipeMaterials = _PipeNests.PipeMaterials
                    SetPipeMaterialListItems()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the nesting tree whenever the third tab (index 2) is shown, so it reflects the
    ''' current model.
    ''' </summary>
    Private Sub SelectTable_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectTable.SelectedIndexChanged
        If SelectTable.SelectedIndex = 2 Then
            NestedList.Nodes.Clear()
            Dim tmpPipeMaterial As xPipeMaterial
            Dim tmpPipeInsert As xPipeInsert
            Dim tmpNode As TreeNode
            Dim tmpNode2 As TreeNode
            ' Each top-level node is one SingnPipes entry and each child is one of its placed
            ' pipes, in list order. The selection handlers map node indexes back to these lists.
            For Each tmpPipeMaterial In _PipeNests.SingnPipes
                tmpNode = NestedList.Nodes.Add(tmpPipeMaterial.ToString)
                If tmpPipeMaterial.Pipes.Count > 0 Then
                    For Each tmpPipeInsert In tmpPipeMaterial.Pipes
                        tmpNode2 = tmpNode.Nodes.Add(tmpPipeInsert.ToString)
                    Next
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Loads one part definition from a file the user picks and refreshes the list only if it was
    ''' accepted.
    ''' </summary>
    Private Sub AddPipePart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddPipePart.Click
        Dim tmpOpenFile As New OpenFileDialog
        Dim tmpPipe As New xPipe("Pipe1", 1, 114.3, 5, 1000, "Q235-A", 1, "")
        Dim FileName As String
        ' Restricts the picker with a filter string that comes from MyLanguage.
        tmpOpenFile.Filter = MyLanguage.GetString(8, 4, 10)
        tmpOpenFile.CheckFileExists = True
        tmpOpenFile.Multiselect = False
        If tmpOpenFile.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            FileName = tmpOpenFile.FileName
            ' A rejected file, for example one whose pipe name is already used, leaves the list
            ' unchanged and shows no message.
            If ReadPipeFile(FileName) Then
                SetPipePartListItems()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the file exists, yields at least one line, and its pipe name is not
    ''' already in Pipes. Only then is the pipe appended.
    ''' </summary>
    Public Function ReadPipeFile(ByVal FileName As String) As Boolean
        Dim ReadOK As Boolean = False
        If System.IO.File.Exists(FileName) Then
            Dim Strs As New ArrayList
            Strs = ReadFile(FileName)
            If Strs.Count > 0 Then
                ' The defaults are overwritten by FromStrings with whatever the file provides.
                Dim Pipe As New xPipe("Pipe1", 1, 114.3, 5, 1000, "Q235-A", 1, "")
                Pipe.FromStrings(Strs)
                ReadOK = True

                Dim tmpPipe As xPipe
                ' Names act as unique keys for parts; the nest preview also matches drawn inserts
                ' to parts by block name.
                For Each tmpPipe In _PipeNests.Pipes
                    If Pipe.Name = tmpPipe.Name Then
                        ReadOK = False
                        Exit For
                    End If
                Next
                If ReadOK Then
                    _PipeNests.Pipes.Add(Pipe)
                End If
            End If
        Else
            ReadOK = False
        End If
        Return ReadOK
    End Function


    ''' <summary>
    ''' Shows the selected part in the part editor and draws it alone as an insert.
    ''' </summary>
    Private Sub PipeList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PipeList.Click
        On Error Resume Next
        If _PipeNests.Pipes.Count > 0 Then
            Dim Item As Integer = PipeList.SelectedIndices(0)
            Item = Math.Min(Math.Max(Item, 0), _PipeNests.Pipes.Count - 1)

            Dim Tmp As xPipe = _PipeNests.Pipes(Item)
            PipePartEdit.NowPipe = Tmp

            DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.RemoveAll()

            Layers = CreateLayers(DrawBox)
            ' Wraps the part in a new xPipeInsert with only BasePipe set, so it is drawn with the
            ' insert's default placement.
            Dim TmpPipeInsert As New xPipeInsert
            TmpPipeInsert.BasePipe = Tmp
            TmpPipeInsert.DrawMe(DrawBox)
            DrawBox.BaseControl.Focus()
            DrawBox.BaseControl.ActiveDocument.ZoomAll()
            DrawBox.BaseControl.ActiveDocument.Redraw(True)
            VectorDraw.Professional.ActionUtilities.vdCommandAction.View3D_VISW(DrawBox.BaseControl.ActiveDocument)

        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected part after confirmation. Any exception, such as no selected row, is
    ''' caught and ignored.
    ''' </summary>
    Private Sub DeletePipePart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeletePipePart.Click
        Try
            If _PipeNests.Pipes.Count > 0 Then
                Dim Item As Integer = PipeList.SelectedIndices(0)
                ' Clamps the index so a stale selection still picks an existing part.
                Item = Math.Min(Math.Max(Item, 0), _PipeNests.Pipes.Count - 1)

                Dim Tmp As xPipe = _PipeNests.Pipes(Item)

                If MsgBox(MyLanguage.GetString(8, 4, 16) & Tmp.Name & _
                          MyLanguage.GetString(8, 4, 17), MsgBoxStyle.YesNo, MyLanguage.GetString(8, 4, 15)) = _
                          MsgBoxResult.Yes Then
                    _PipeNests.Pipes.RemoveAt(Item)
                    SetPipePartListItems()
                End If
            End If
        Catch ex As Exception

        End Try

     
    End Sub

    ''' <summary>
    ''' When nested results already exist, the user's answer picks the Boolean passed to AutoNest.
    ''' With nothing nested yet, True is passed without asking. ContinueNest_Click always passes
    ''' False.
    ''' </summary>
    Private Sub StartNest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartNest.Click
        If _PipeNests.GetAllPipeNumFromNested > 0 Then
            If MsgBox(MyLanguage.GetString(8, 4, 21), MsgBoxStyle.YesNo, MyLanguage.GetString(8, 4, 20)) = MsgBoxResult.Yes Then
                _PipeNests.AutoNest(True)
            Else
                _PipeNests.AutoNest(False)
            End If
        Else
            _PipeNests.AutoNest(True)
        End If

        ' Rebuilds the tree in the same order as SelectTable_SelectedIndexChanged, so node indexes
        ' keep matching the model after nesting.
        NestedList.Nodes.Clear()
        Dim tmpPipeMaterial As xPipeMaterial
        Dim tmpPipeInsert As xPipeInsert
        Dim tmpNode As TreeNode
        Dim tmpNode2 As TreeNode
        For Each tmpPipeMaterial In _PipeNests.SingnPipes
            tmpNode = NestedList.Nodes.Add(tmpPipeMaterial.ToString)
            If tmpPipeMaterial.Pipes.Count > 0 Then
                For Each tmpPipeInsert In tmpPipeMaterial.Pipes
                    tmpNode2 = tmpNode.Nodes.Add(tmpPipeInsert.ToString)
                Next
            End If
        Next
        ' Reloads the parts list after nesting so it shows whatever AutoNest left in Pipes.
        NestedList.ExpandAll()
        SetPipePartListItems()
  
    End Sub

    ''' <summary>
    ''' Draws either a whole stock pipe with its placed parts (top-level node) or the placed parts
    ''' with one highlighted (child node), and fills the edit box for children.
    ''' </summary>
    Private Sub NestedList_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles NestedList.AfterSelect

        Dim NodeIndex As Long = NestedList.SelectedNode.Index
        Dim NodeLevel As Long = NestedList.SelectedNode.Level
        Dim I As Long

        Dim tmpPipeMaterial, tmpPipeMaterial2 As xPipeMaterial
        Dim tmpPipeInsert As xPipeInsert

        Dim KeyString As String = NestedList.SelectedNode.FullPath

        Dim tmpInsert As VectorDraw.Professional.vdFigures.vdInsert

        ' The top-level index is checked against SingnPipes. Child nodes rely on the tree and
        ' model staying in step.
        If NodeLevel = 0 And (NodeIndex >= 0 And NodeIndex < _PipeNests.SingnPipes.Count) Then
            tmpPipeMaterial = _PipeNests.SingnPipes(NodeIndex)
            If tmpPipeMaterial.Pipes.Count > 0 Then
                DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.RemoveAll()
                Layers = CreateLayers(DrawBox)
                tmpPipeInsert = New xPipeInsert

                ' Builds a plain stock pipe with the material's diameter, thickness, material and
                ' length. It is drawn at offset 0 with no rotation so the placed parts appear
                ' along it.
                tmpPipeMaterial2 = New xPipeMaterial(114.3, 5, 12000, "Q235-A", 1, "")
                tmpPipeMaterial2.OutsideDiameter = tmpPipeMaterial.OutsideDiameter
                tmpPipeMaterial2.Thickness = tmpPipeMaterial.Thickness
                tmpPipeMaterial2.Material = tmpPipeMaterial.Material
                tmpPipeMaterial2.Length = tmpPipeMaterial.Length

                tmpPipeInsert.BasePipe = tmpPipeMaterial2.ToPipe
                tmpPipeInsert.DisWithSP = 0
                tmpPipeInsert.Rotation = 0
                tmpPipeInsert.IsReverse = False

                tmpPipeInsert.DrawMe(DrawBox)

                For Each tmpPipeInsert In tmpPipeMaterial.Pipes
                    tmpPipeInsert.DrawMe(DrawBox)
                Next
                DrawBox.BaseControl.Focus()

                DrawBox.BaseControl.ActiveDocument.Redraw(True)

                VectorDraw.Professional.ActionUtilities.vdCommandAction.View3D_VISW(DrawBox.BaseControl.ActiveDocument)
            Else
                Me.DrawAll(tmpPipeMaterial.ToPipe())
            End If

            ' Editing is disabled for top-level nodes, because Modify_Click and Delete_Click act
            ' only on placed pipes.
            PipeDataBox.Enabled = False
            Modify.Enabled = False
            Delete.Enabled = False
        ElseIf NodeLevel = 1 Then
            Dim tmpParentNode As TreeNode = NestedList.SelectedNode.Parent
            Dim ParentIndex As Long = tmpParentNode.Index
            ' The parent node's index selects the stock pipe; the child index then selects the
            ' placed pipe within it.
            tmpPipeMaterial = _PipeNests.SingnPipes(ParentIndex)
            DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.RemoveAll()
            Layers = CreateLayers(DrawBox)

            For Each tmpPipeInsert In tmpPipeMaterial.Pipes
                tmpPipeInsert.DrawMe(DrawBox)
            Next
            DrawBox.BaseControl.Focus()

            DrawBox.BaseControl.ActiveDocument.Redraw(True)

            tmpPipeInsert = tmpPipeMaterial.Pipes(NodeIndex)
            KeyString = tmpPipeInsert.BasePipe.Name
            ' Highlights only the drawn insert whose block name equals the part's name and whose
            ' insertion X equals its DisWithSP. Both must be equal exactly, so two copies of one
            ' part at different offsets are told apart.
            For I = 0 To DrawBox.BaseControl.ActiveDocument.ActiveLayOut.Entities.Count - 1
                If DrawBox.BaseControl.ActiveDocument.ActiveLayOut.Entities(I).GetType().Name = "vdInsert" Then
                    tmpInsert = DrawBox.BaseControl.ActiveDocument.ActiveLayOut.Entities(I)
                    If tmpInsert.Block.Name = KeyString And tmpInsert.InsertionPoint.x = tmpPipeInsert.DisWithSP Then
                        tmpInsert.HighLight = True
                        tmpInsert.Update()
                    Else
                        tmpInsert.HighLight = False
                        tmpInsert.Update()
                    End If
                End If
            Next
            DrawBox.BaseControl.ActiveDocument.Redraw(True)

            PipeName.Text = tmpPipeInsert.BasePipe.Name
            ' Shows the offset rounded to 3 decimals; 1234.56789 shows as 1234.568.
            DistanceWithSP.Text = Math.Round(tmpPipeInsert.DisWithSP, 3).ToString
            ' Rotation is stored in one unit and shown after conversion by Rtoa. Modify_Click
            ' converts back with Ator.
            Rotation.Text = Math.Round(Rtoa(tmpPipeInsert.Rotation), 3).ToString
            IsReverse.Checked = tmpPipeInsert.IsReverse
            Note.Text = tmpPipeInsert.BasePipe.Note

            ' The edit box and buttons are enabled only while a placed pipe is selected.
            PipeDataBox.Enabled = True
            Modify.Enabled = True
            Delete.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Saves under a path the user picks and stores that path in the window title. SaveMe_Click
    ''' later uses the title to save in place.
    ''' </summary>
    Public Sub SaveAs()
        Dim tmpSaveFile As New SaveFileDialog
        tmpSaveFile.Filter = MyLanguage.GetString(8, 4, 25)
        tmpSaveFile.Title = MyLanguage.GetString(8, 4, 26)
        tmpSaveFile.CheckPathExists = True
        tmpSaveFile.FileName = "Nest1"
        If tmpSaveFile.ShowDialog = Windows.Forms.DialogResult.OK Then
            _PipeNests.SaveMe(tmpSaveFile.FileName)
            Me.Text = tmpSaveFile.FileName
        End If
    End Sub

    ''' <summary>
    ''' Loads a whole nest into the existing model through FromStrings. It returns False for a
    ''' missing or empty file, and the model is left untouched in that case.
    ''' </summary>
    Public Function ReadNestFile(ByVal FileName As String) As Boolean
        Dim ReadOK As Boolean = False
        If System.IO.File.Exists(FileName) Then
            Dim Strs As New ArrayList
            Strs = ReadFile(FileName)
            If Strs.Count > 0 Then
                ' The lists are not refreshed here; callers must rebuild them, for example through
                ' SetPipeMaterialListItems.
                _PipeNests.FromStrings(Strs)
                ReadOK = True
            End If
        Else
            ReadOK = False
        End If
        Return ReadOK
    End Function


    ''' <summary>
    ''' Me.Text doubles as the current file path. If no file exists at that path, as with the
    ''' initial language caption, the save goes through SaveAs.
    ''' </summary>
    Public Sub SaveMe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveMe.Click
        If System.IO.File.Exists(Me.Text) Then
            _PipeNests.SaveMe(Me.Text)
        Else
            SaveAs()
        End If
    End Sub

    ''' <summary>
    ''' Runs AutoNest with False without asking, then rebuilds the tree and parts list the same way
    ''' StartNest_Click does.
    ''' </summary>
    Public Sub ContinueNest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _PipeNests.AutoNest(False)
        NestedList.Nodes.Clear()
        Dim tmpPipeMaterial As xPipeMaterial
        Dim tmpPipeInsert As xPipeInsert
        Dim tmpNode As TreeNode
        Dim tmpNode2 As TreeNode
        For Each tmpPipeMaterial In _PipeNests.SingnPipes
            tmpNode = NestedList.Nodes.Add(tmpPipeMaterial.ToString)
            If tmpPipeMaterial.Pipes.Count > 0 Then
                For Each tmpPipeInsert In tmpPipeMaterial.Pipes
                    tmpNode2 = tmpNode.Nodes.Add(tmpPipeInsert.ToString)
                Next
            End If
        Next
        NestedList.ExpandAll()
        SetPipePartListItems()
    End Sub

    ''' <summary>
    ''' Exports one stock pipe and its placed parts. A selected child node exports its parent's
    ''' stock pipe.
    ''' </summary>
    Private Sub SaveNested_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveNested.Click
        If NestedList.Nodes.Count > 0 AndAlso NestedList.SelectedNode IsNot Nothing Then
            Dim NodeIndex As Integer = NestedList.SelectedNode.Index
            Dim NodeLevel As Integer = NestedList.SelectedNode.Level
            Dim PipeIndex As Integer
           
            Dim tmpPipeMaterial As xPipeMaterial = Nothing

            ' Only levels 0 and 1 exist in this tree; any other level leaves tmpPipeMaterial at
            ' Nothing and nothing is saved.
            If NodeLevel = 0 Then
                tmpPipeMaterial = _PipeNests.SingnPipes(NodeIndex)
            ElseIf NodeLevel = 1 Then
                Dim tmpParentNode As TreeNode = NestedList.SelectedNode.Parent
                PipeIndex = tmpParentNode.Index
                tmpPipeMaterial = _PipeNests.SingnPipes(PipeIndex)
            End If
            If Not tmpPipeMaterial Is Nothing Then
                Dim SaveDialog As New SaveFileDialog
                Dim Strs As New ArrayList
                SaveDialog.Filter = MyLanguage.GetString(8, 4, 30)
                SaveDialog.Title = MyLanguage.GetString(8, 4, 31)
                SaveDialog.CheckPathExists = True
                SaveDialog.FileName = "Nest1"
                If SaveDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' ToStringsWithPipes provides the lines and WriteFile writes them to the
                    ' chosen path.
                    Strs = tmpPipeMaterial.ToStringsWithPipes
                    WriteFile(Strs, SaveDialog.FileName)
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Applies the edited offset, rotation and reverse flag to the selected placed pipe, then
    ''' redraws the stock pipe's parts and highlights the edited one. Any exception is caught and
    ''' ignored, for example when no node is selected.
    ''' </summary>
    Private Sub Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Modify.Click
        Try
            Dim NodeIndex As Integer = NestedList.SelectedNode.Index
            Dim NodeLevel As Integer = NestedList.SelectedNode.Level
            Dim ParentIndex As Integer

            Dim tmpPipeMaterial As xPipeMaterial
            Dim tmpPipeInsert As xPipeInsert
            Dim KeyString As String
            Dim tmpInsert As VectorDraw.Professional.vdFigures.vdInsert


            ' Top-level nodes are ignored here; the button is disabled for them in
            ' NestedList_AfterSelect.
            If NodeLevel = 1 Then
                Dim tmpParentNode As TreeNode = NestedList.SelectedNode.Parent
                ParentIndex = tmpParentNode.Index
                tmpPipeMaterial = _PipeNests.SingnPipes(ParentIndex)
                tmpPipeInsert = tmpPipeMaterial.Pipes(NodeIndex)
                If MsgBox(MyLanguage.GetString(8, 4, 36) & tmpPipeInsert.BasePipe.Name & MyLanguage.GetString(8, 4, 37), MsgBoxStyle.YesNo, MyLanguage.GetString(8, 4, 35)) = MsgBoxResult.Yes Then
                    ' Val reads the leading number of the text, so text with no number sets the
                    ' value to 0 instead of failing.
                    tmpPipeInsert.DisWithSP = Val(DistanceWithSP.Text)
                    tmpPipeInsert.Rotation = Ator(Val(Rotation.Text))
                    tmpPipeInsert.IsReverse = IsReverse.Checked

                    ' Updates the node caption in place instead of rebuilding the tree, so the
                    ' selection and indexes stay as they are.
                    NestedList.SelectedNode.Text = tmpPipeInsert.ToString()
                    DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.RemoveAll()
                    Layers = CreateLayers(DrawBox)

                    For Each tmpPipeInsert In tmpPipeMaterial.Pipes
                        tmpPipeInsert.DrawMe(DrawBox)
                    Next
                    DrawBox.BaseControl.Focus()

                    DrawBox.BaseControl.ActiveDocument.Redraw(True)

                    tmpPipeInsert = tmpPipeMaterial.Pipes(NodeIndex)
                    KeyString = tmpPipeInsert.BasePipe.Name
                    ' NodeIndex is reused as the loop counter here; the edited insert was already
                    ' fetched with its original value just before the loop.
                    For NodeIndex = 0 To DrawBox.BaseControl.ActiveDocument.ActiveLayOut.Entities.Count - 1
                        If DrawBox.BaseControl.ActiveDocument.ActiveLayOut.Entities(NodeIndex).GetType().Name = "vdInsert" Then
                            tmpInsert = DrawBox.BaseControl.ActiveDocument.ActiveLayOut.Entities(NodeIndex)
                            If tmpInsert.Block.Name = KeyString And tmpInsert.InsertionPoint.x = tmpPipeInsert.DisWithSP Then
                                tmpInsert.HighLight = True
                                tmpInsert.Update()
                            Else
                                tmpInsert.HighLight = False
                                tmpInsert.Update()
                            End If
                        End If
                    Next
                    DrawBox.BaseControl.ActiveDocument.Redraw(True)
                End If
            End If
        Catch ex As Exception

        End Try
     
    End Sub

    ''' <summary>
    ''' Removes the selected placed pipe from its stock pipe after confirmation, then redraws the
    ''' remaining parts. Exceptions are caught and ignored.
    ''' </summary>
    Private Sub Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Delete.Click
        Try
            Dim NodeIndex As Integer = NestedList.SelectedNode.Index
            Dim NodeLevel As Integer = NestedList.SelectedNode.Level
            Dim ParentIndex As Integer


            Dim tmpPipeMaterial As xPipeMaterial
            Dim tmpPipeInsert As xPipeInsert
            Dim KeyString As String
            Dim tmpInsert As VectorDraw.Professional.vdFigures.vdInsert

            If NodeLevel = 1 Then
                Dim tmpParentNode As TreeNode = NestedList.SelectedNode.Parent
                ParentIndex = tmpParentNode.Index
                tmpPipeMaterial = _PipeNests.SingnPipes(ParentIndex)
                tmpPipeInsert = tmpPipeMaterial.Pipes(NodeIndex)
                If MsgBox(MyLanguage.GetString(8, 4, 41) & tmpPipeInsert.BasePipe.Name & MyLanguage.GetString(8, 4, 42), MsgBoxStyle.YesNo, MyLanguage.GetString(8, 4, 40)) = MsgBoxResult.Yes Then
                    ' The model and the tree node are removed together, so later child indexes in
                    ' the tree keep matching Pipes.
                    tmpPipeMaterial.Pipes.RemoveAt(NodeIndex)
                    NestedList.SelectedNode.Remove()
                    DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.RemoveAll()
                    Layers = CreateLayers(DrawBox)

                    For Each tmpPipeInsert In tmpPipeMaterial.Pipes
                        tmpPipeInsert.DrawMe(DrawBox)
                    Next
                    DrawBox.BaseControl.Focus()

                    DrawBox.BaseControl.ActiveDocument.Redraw(True)

                    tmpPipeInsert = tmpPipeMaterial.Pipes(NodeIndex)
                    KeyString = tmpPipeInsert.BasePipe.Name
                    For NodeIndex = 0 To DrawBox.BaseControl.ActiveDocument.ActiveLayOut.Entities.Count - 1
                        If DrawBox.BaseControl.ActiveDocument.ActiveLayOut.Entities(NodeIndex).GetType().Name = "vdInsert" Then
                            tmpInsert = DrawBox.BaseControl.ActiveDocument.ActiveLayOut.Entities(NodeIndex)
                            If tmpInsert.Block.Name = KeyString And tmpInsert.InsertionPoint.x = tmpPipeInsert.DisWithSP Then
                                tmpInsert.HighLight = True
                                tmpInsert.Update()
                            Else
                                tmpInsert.HighLight = False
                                tmpInsert.Update()
                            End If
                        End If
                    Next
                    DrawBox.BaseControl.ActiveDocument.Redraw(True)
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub PipePartEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PipePartEdit.Load

    End Sub

    ''' <summary>
    ''' Replaces the selected part with a new xPipe built from the part editor's NowPipe, at the
    ''' same index, after confirmation. The name shown in the prompt is the old part's name.
    ''' </summary>
    Private Sub ModifyPipePart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifyPipePart.Click
        Try
            If _PipeNests.Pipes.Count > 0 Then
                Dim Item As Integer = PipeList.SelectedIndices(0)
                Item = Math.Min(Math.Max(Item, 0), _PipeNests.Pipes.Count - 1)

                Dim Tmp As xPipe = _PipeNests.Pipes(Item)

                If MsgBox(MyLanguage.GetString(8, 4, 61) & Tmp.Name & MyLanguage.GetString(8, 4, 62), MsgBoxStyle.YesNo, MyLanguage.GetString(8, 4, 60)) = MsgBoxResult.Yes Then
                    ' A new object is stored rather than editing the old one, so other references
                    ' to the old part keep their values.
                    Tmp = New xPipe(PipePartEdit.NowPipe)
                    _PipeNests.Pipes(Item) = Tmp
                    SetPipePartListItems()
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub
End Class
