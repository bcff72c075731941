<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PipeNestDialog
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.SelectTable = New System.Windows.Forms.TabControl
        Me.PipeMaterialsTable = New System.Windows.Forms.TabPage
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.PipeMaterialBox = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.PipeMaterialList = New System.Windows.Forms.ListView
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.AddPipe = New System.Windows.Forms.Button
        Me.ModifyPipe = New System.Windows.Forms.Button
        Me.DeletePipe = New System.Windows.Forms.Button
        Me.SaveMe = New System.Windows.Forms.Button
        Me.SuitablePipeListBox = New System.Windows.Forms.GroupBox
        Me.SuitablePipeList = New System.Windows.Forms.ListView
        Me.PipesTable = New System.Windows.Forms.TabPage
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
        Me.PipeList = New System.Windows.Forms.ListView
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel
        Me.AddPipePart = New System.Windows.Forms.Button
        Me.DeletePipePart = New System.Windows.Forms.Button
        Me.ModifyPipePart = New System.Windows.Forms.Button
        Me.NestTable = New System.Windows.Forms.TabPage
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel
        Me.NestedList = New System.Windows.Forms.TreeView
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel
        Me.StartNest = New System.Windows.Forms.Button
        Me.SaveNested = New System.Windows.Forms.Button
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel
        Me.PipeDataBox = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel
        Me.PipeNameStr = New System.Windows.Forms.Label
        Me.DisWithSPStr = New System.Windows.Forms.Label
        Me.RotationStr = New System.Windows.Forms.Label
        Me.PipeName = New System.Windows.Forms.TextBox
        Me.DistanceWithSP = New System.Windows.Forms.ComboBox
        Me.Rotation = New System.Windows.Forms.ComboBox
        Me.IsReverse = New System.Windows.Forms.CheckBox
        Me.NoteStr = New System.Windows.Forms.Label
        Me.Note = New System.Windows.Forms.TextBox
        Me.TableLayoutPanel9 = New System.Windows.Forms.TableLayoutPanel
        Me.Modify = New System.Windows.Forms.Button
        Me.Delete = New System.Windows.Forms.Button
        Me.DrawBox = New vdControls.vdFramedControl
        Me.NestOpenFile = New System.Windows.Forms.OpenFileDialog
        Me.NestSaveFile = New System.Windows.Forms.SaveFileDialog
        Me.PipeDataPanel = New FreePIPE.PipeDataPanel
        Me.PipePartEdit = New FreePIPE.PipeDataPanel
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SelectTable.SuspendLayout()
        Me.PipeMaterialsTable.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.PipeMaterialBox.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuitablePipeListBox.SuspendLayout()
        Me.PipesTable.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.NestTable.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.PipeDataBox.SuspendLayout()
        Me.TableLayoutPanel8.SuspendLayout()
        Me.TableLayoutPanel9.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SelectTable)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.DrawBox)
        Me.SplitContainer1.Size = New System.Drawing.Size(819, 499)
        Me.SplitContainer1.SplitterDistance = 284
        Me.SplitContainer1.TabIndex = 0
        '
        'SelectTable
        '
        Me.SelectTable.Controls.Add(Me.PipeMaterialsTable)
        Me.SelectTable.Controls.Add(Me.PipesTable)
        Me.SelectTable.Controls.Add(Me.NestTable)
        Me.SelectTable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectTable.Location = New System.Drawing.Point(0, 0)
        Me.SelectTable.Name = "SelectTable"
        Me.SelectTable.SelectedIndex = 0
        Me.SelectTable.Size = New System.Drawing.Size(284, 499)
        Me.SelectTable.TabIndex = 0
        '
        'PipeMaterialsTable
        '
        Me.PipeMaterialsTable.Controls.Add(Me.SplitContainer2)
        Me.PipeMaterialsTable.Location = New System.Drawing.Point(4, 22)
        Me.PipeMaterialsTable.Name = "PipeMaterialsTable"
        Me.PipeMaterialsTable.Padding = New System.Windows.Forms.Padding(3)
        Me.PipeMaterialsTable.Size = New System.Drawing.Size(276, 473)
        Me.PipeMaterialsTable.TabIndex = 0
        Me.PipeMaterialsTable.Text = "PipeMaterial"
        Me.PipeMaterialsTable.UseVisualStyleBackColor = True
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.PipeMaterialBox)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SuitablePipeListBox)
        Me.SplitContainer2.Size = New System.Drawing.Size(270, 467)
        Me.SplitContainer2.SplitterDistance = 346
        Me.SplitContainer2.TabIndex = 1
        '
        'PipeMaterialBox
        '
        Me.PipeMaterialBox.Controls.Add(Me.TableLayoutPanel1)
        Me.PipeMaterialBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PipeMaterialBox.Location = New System.Drawing.Point(0, 0)
        Me.PipeMaterialBox.Name = "PipeMaterialBox"
        Me.PipeMaterialBox.Size = New System.Drawing.Size(270, 346)
        Me.PipeMaterialBox.TabIndex = 0
        Me.PipeMaterialBox.TabStop = False
        Me.PipeMaterialBox.Text = "PipeMaterials"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.PipeMaterialList, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.PipeDataPanel, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(264, 326)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'PipeMaterialList
        '
        Me.PipeMaterialList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PipeMaterialList.FullRowSelect = True
        Me.PipeMaterialList.GridLines = True
        Me.PipeMaterialList.Location = New System.Drawing.Point(3, 3)
        Me.PipeMaterialList.MultiSelect = False
        Me.PipeMaterialList.Name = "PipeMaterialList"
        Me.PipeMaterialList.Size = New System.Drawing.Size(258, 80)
        Me.PipeMaterialList.TabIndex = 0
        Me.PipeMaterialList.UseCompatibleStateImageBehavior = False
        Me.PipeMaterialList.View = System.Windows.Forms.View.Details
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 4
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.AddPipe, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.ModifyPipe, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.DeletePipe, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.SaveMe, 3, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 289)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 34.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(258, 34)
        Me.TableLayoutPanel2.TabIndex = 1
        '
        'AddPipe
        '
        Me.AddPipe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AddPipe.Location = New System.Drawing.Point(3, 3)
        Me.AddPipe.Name = "AddPipe"
        Me.AddPipe.Size = New System.Drawing.Size(58, 28)
        Me.AddPipe.TabIndex = 0
        Me.AddPipe.Text = "Add"
        Me.AddPipe.UseVisualStyleBackColor = True
        '
        'ModifyPipe
        '
        Me.ModifyPipe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ModifyPipe.Location = New System.Drawing.Point(67, 3)
        Me.ModifyPipe.Name = "ModifyPipe"
        Me.ModifyPipe.Size = New System.Drawing.Size(58, 28)
        Me.ModifyPipe.TabIndex = 1
        Me.ModifyPipe.Text = "Modify"
        Me.ModifyPipe.UseVisualStyleBackColor = True
        '
        'DeletePipe
        '
        Me.DeletePipe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DeletePipe.Location = New System.Drawing.Point(131, 3)
        Me.DeletePipe.Name = "DeletePipe"
        Me.DeletePipe.Size = New System.Drawing.Size(58, 28)
        Me.DeletePipe.TabIndex = 2
        Me.DeletePipe.Text = "Delete"
        Me.DeletePipe.UseVisualStyleBackColor = True
        '
        'SaveMe
        '
        Me.SaveMe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SaveMe.Location = New System.Drawing.Point(195, 3)
        Me.SaveMe.Name = "SaveMe"
        Me.SaveMe.Size = New System.Drawing.Size(60, 28)
        Me.SaveMe.TabIndex = 3
        Me.SaveMe.Text = "Save"
        Me.SaveMe.UseVisualStyleBackColor = True
        '
        'SuitablePipeListBox
        '
        Me.SuitablePipeListBox.Controls.Add(Me.SuitablePipeList)
        Me.SuitablePipeListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuitablePipeListBox.Location = New System.Drawing.Point(0, 0)
        Me.SuitablePipeListBox.Name = "SuitablePipeListBox"
        Me.SuitablePipeListBox.Size = New System.Drawing.Size(270, 117)
        Me.SuitablePipeListBox.TabIndex = 0
        Me.SuitablePipeListBox.TabStop = False
        Me.SuitablePipeListBox.Text = "Pipes"
        '
        'SuitablePipeList
        '
        Me.SuitablePipeList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuitablePipeList.FullRowSelect = True
        Me.SuitablePipeList.GridLines = True
        Me.SuitablePipeList.Location = New System.Drawing.Point(3, 17)
        Me.SuitablePipeList.MultiSelect = False
        Me.SuitablePipeList.Name = "SuitablePipeList"
        Me.SuitablePipeList.Size = New System.Drawing.Size(264, 97)
        Me.SuitablePipeList.TabIndex = 0
        Me.SuitablePipeList.UseCompatibleStateImageBehavior = False
        Me.SuitablePipeList.View = System.Windows.Forms.View.Details
        '
        'PipesTable
        '
        Me.PipesTable.Controls.Add(Me.TableLayoutPanel3)
        Me.PipesTable.Location = New System.Drawing.Point(4, 22)
        Me.PipesTable.Name = "PipesTable"
        Me.PipesTable.Padding = New System.Windows.Forms.Padding(3)
        Me.PipesTable.Size = New System.Drawing.Size(276, 473)
        Me.PipesTable.TabIndex = 1
        Me.PipesTable.Text = "Pipes"
        Me.PipesTable.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 1
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.PipeList, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.PipePartEdit, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.TableLayoutPanel4, 0, 2)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 3
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(270, 467)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'PipeList
        '
        Me.PipeList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PipeList.FullRowSelect = True
        Me.PipeList.GridLines = True
        Me.PipeList.Location = New System.Drawing.Point(3, 3)
        Me.PipeList.MultiSelect = False
        Me.PipeList.Name = "PipeList"
        Me.PipeList.Size = New System.Drawing.Size(264, 221)
        Me.PipeList.TabIndex = 0
        Me.PipeList.UseCompatibleStateImageBehavior = False
        Me.PipeList.View = System.Windows.Forms.View.Details
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 3
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel4.Controls.Add(Me.AddPipePart, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.DeletePipePart, 2, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.ModifyPipePart, 1, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(3, 430)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(264, 34)
        Me.TableLayoutPanel4.TabIndex = 2
        '
        'AddPipePart
        '
        Me.AddPipePart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AddPipePart.Location = New System.Drawing.Point(3, 3)
        Me.AddPipePart.Name = "AddPipePart"
        Me.AddPipePart.Size = New System.Drawing.Size(82, 28)
        Me.AddPipePart.TabIndex = 0
        Me.AddPipePart.Text = "Add"
        Me.AddPipePart.UseVisualStyleBackColor = True
        '
        'DeletePipePart
        '
        Me.DeletePipePart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DeletePipePart.Location = New System.Drawing.Point(179, 3)
        Me.DeletePipePart.Name = "DeletePipePart"
        Me.DeletePipePart.Size = New System.Drawing.Size(82, 28)
        Me.DeletePipePart.TabIndex = 3
        Me.DeletePipePart.Text = "Delete"
        Me.DeletePipePart.UseVisualStyleBackColor = True
        '
        'ModifyPipePart
        '
        Me.ModifyPipePart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ModifyPipePart.Location = New System.Drawing.Point(91, 3)
        Me.ModifyPipePart.Name = "ModifyPipePart"
        Me.ModifyPipePart.Size = New System.Drawing.Size(82, 28)
        Me.ModifyPipePart.TabIndex = 4
        Me.ModifyPipePart.Text = "Modify"
        Me.ModifyPipePart.UseVisualStyleBackColor = True
        '
        'NestTable
        '
        Me.NestTable.Controls.Add(Me.TableLayoutPanel5)
        Me.NestTable.Location = New System.Drawing.Point(4, 22)
        Me.NestTable.Name = "NestTable"
        Me.NestTable.Padding = New System.Windows.Forms.Padding(3)
        Me.NestTable.Size = New System.Drawing.Size(276, 473)
        Me.NestTable.TabIndex = 2
        Me.NestTable.Text = "Nest"
        Me.NestTable.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 1
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.NestedList, 0, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.TableLayoutPanel6, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.TableLayoutPanel7, 0, 2)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 3
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(270, 467)
        Me.TableLayoutPanel5.TabIndex = 0
        '
        'NestedList
        '
        Me.NestedList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NestedList.Location = New System.Drawing.Point(3, 43)
        Me.NestedList.Name = "NestedList"
        Me.NestedList.Size = New System.Drawing.Size(264, 221)
        Me.NestedList.TabIndex = 0
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.ColumnCount = 2
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.StartNest, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.SaveNested, 1, 0)
        Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 1
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(264, 34)
        Me.TableLayoutPanel6.TabIndex = 1
        '
        'StartNest
        '
        Me.StartNest.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StartNest.Location = New System.Drawing.Point(3, 3)
        Me.StartNest.Name = "StartNest"
        Me.StartNest.Size = New System.Drawing.Size(126, 28)
        Me.StartNest.TabIndex = 0
        Me.StartNest.Text = "StartNest"
        Me.StartNest.UseVisualStyleBackColor = True
        '
        'SaveNested
        '
        Me.SaveNested.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SaveNested.Location = New System.Drawing.Point(135, 3)
        Me.SaveNested.Name = "SaveNested"
        Me.SaveNested.Size = New System.Drawing.Size(126, 28)
        Me.SaveNested.TabIndex = 1
        Me.SaveNested.Text = "SaveNested"
        Me.SaveNested.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.ColumnCount = 1
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel7.Controls.Add(Me.PipeDataBox, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.TableLayoutPanel9, 0, 1)
        Me.TableLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(3, 270)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 2
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(264, 194)
        Me.TableLayoutPanel7.TabIndex = 2
        '
        'PipeDataBox
        '
        Me.PipeDataBox.Controls.Add(Me.TableLayoutPanel8)
        Me.PipeDataBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PipeDataBox.Location = New System.Drawing.Point(3, 3)
        Me.PipeDataBox.Name = "PipeDataBox"
        Me.PipeDataBox.Size = New System.Drawing.Size(258, 148)
        Me.PipeDataBox.TabIndex = 0
        Me.PipeDataBox.TabStop = False
        Me.PipeDataBox.Text = "PipeData"
        '
        'TableLayoutPanel8
        '
        Me.TableLayoutPanel8.ColumnCount = 2
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel8.Controls.Add(Me.PipeNameStr, 0, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.DisWithSPStr, 0, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.RotationStr, 0, 2)
        Me.TableLayoutPanel8.Controls.Add(Me.PipeName, 1, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.DistanceWithSP, 1, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.Rotation, 1, 2)
        Me.TableLayoutPanel8.Controls.Add(Me.IsReverse, 1, 3)
        Me.TableLayoutPanel8.Controls.Add(Me.NoteStr, 0, 4)
        Me.TableLayoutPanel8.Controls.Add(Me.Note, 1, 4)
        Me.TableLayoutPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel8.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        Me.TableLayoutPanel8.RowCount = 5
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel8.Size = New System.Drawing.Size(252, 128)
        Me.TableLayoutPanel8.TabIndex = 0
        '
        'PipeNameStr
        '
        Me.PipeNameStr.AutoSize = True
        Me.PipeNameStr.Location = New System.Drawing.Point(3, 0)
        Me.PipeNameStr.Name = "PipeNameStr"
        Me.PipeNameStr.Size = New System.Drawing.Size(29, 12)
        Me.PipeNameStr.TabIndex = 0
        Me.PipeNameStr.Text = "Name"
        '
        'DisWithSPStr
        '
        Me.DisWithSPStr.AutoSize = True
        Me.DisWithSPStr.Location = New System.Drawing.Point(3, 25)
        Me.DisWithSPStr.Name = "DisWithSPStr"
        Me.DisWithSPStr.Size = New System.Drawing.Size(53, 12)
        Me.DisWithSPStr.TabIndex = 1
        Me.DisWithSPStr.Text = "Distance"
        '
        'RotationStr
        '
        Me.RotationStr.AutoSize = True
        Me.RotationStr.Location = New System.Drawing.Point(3, 50)
        Me.RotationStr.Name = "RotationStr"
        Me.RotationStr.Size = New System.Drawing.Size(53, 12)
        Me.RotationStr.TabIndex = 2
        Me.RotationStr.Text = "Rotation"
        '
        'PipeName
        '
        Me.PipeName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PipeName.Enabled = False
        Me.PipeName.Location = New System.Drawing.Point(83, 3)
        Me.PipeName.Name = "PipeName"
        Me.PipeName.Size = New System.Drawing.Size(166, 21)
        Me.PipeName.TabIndex = 3
        '
        'DistanceWithSP
        '
        Me.DistanceWithSP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DistanceWithSP.FormattingEnabled = True
        Me.DistanceWithSP.Location = New System.Drawing.Point(83, 28)
        Me.DistanceWithSP.Name = "DistanceWithSP"
        Me.DistanceWithSP.Size = New System.Drawing.Size(166, 20)
        Me.DistanceWithSP.TabIndex = 4
        '
        'Rotation
        '
        Me.Rotation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Rotation.FormattingEnabled = True
        Me.Rotation.Location = New System.Drawing.Point(83, 53)
        Me.Rotation.Name = "Rotation"
        Me.Rotation.Size = New System.Drawing.Size(166, 20)
        Me.Rotation.TabIndex = 5
        '
        'IsReverse
        '
        Me.IsReverse.AutoSize = True
        Me.IsReverse.Location = New System.Drawing.Point(83, 78)
        Me.IsReverse.Name = "IsReverse"
        Me.IsReverse.Size = New System.Drawing.Size(66, 16)
        Me.IsReverse.TabIndex = 6
        Me.IsReverse.Text = "Reverse"
        Me.IsReverse.UseVisualStyleBackColor = True
        '
        'NoteStr
        '
        Me.NoteStr.AutoSize = True
        Me.NoteStr.Location = New System.Drawing.Point(3, 100)
        Me.NoteStr.Name = "NoteStr"
        Me.NoteStr.Size = New System.Drawing.Size(29, 12)
        Me.NoteStr.TabIndex = 7
        Me.NoteStr.Text = "Note"
        '
        'Note
        '
        Me.Note.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Note.Location = New System.Drawing.Point(83, 103)
        Me.Note.Name = "Note"
        Me.Note.Size = New System.Drawing.Size(166, 21)
        Me.Note.TabIndex = 8
        '
        'TableLayoutPanel9
        '
        Me.TableLayoutPanel9.ColumnCount = 2
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel9.Controls.Add(Me.Modify, 0, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.Delete, 1, 0)
        Me.TableLayoutPanel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel9.Location = New System.Drawing.Point(3, 157)
        Me.TableLayoutPanel9.Name = "TableLayoutPanel9"
        Me.TableLayoutPanel9.RowCount = 1
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel9.Size = New System.Drawing.Size(258, 34)
        Me.TableLayoutPanel9.TabIndex = 1
        '
        'Modify
        '
        Me.Modify.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Modify.Location = New System.Drawing.Point(3, 3)
        Me.Modify.Name = "Modify"
        Me.Modify.Size = New System.Drawing.Size(123, 28)
        Me.Modify.TabIndex = 0
        Me.Modify.Text = "Modify"
        Me.Modify.UseVisualStyleBackColor = True
        '
        'Delete
        '
        Me.Delete.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Delete.Location = New System.Drawing.Point(132, 3)
        Me.Delete.Name = "Delete"
        Me.Delete.Size = New System.Drawing.Size(123, 28)
        Me.Delete.TabIndex = 1
        Me.Delete.Text = "Delete"
        Me.Delete.UseVisualStyleBackColor = True
        '
        'DrawBox
        '
        Me.DrawBox.AccessibleRole = System.Windows.Forms.AccessibleRole.Pane
        Me.DrawBox.DisplayPolarCoord = False
        Me.DrawBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DrawBox.HistoryLines = CType(3, UInt32)
        Me.DrawBox.Location = New System.Drawing.Point(0, 0)
        Me.DrawBox.Name = "DrawBox"
        Me.DrawBox.PropertyGridWidth = CType(250, UInt32)
        Me.DrawBox.Size = New System.Drawing.Size(531, 499)
        Me.DrawBox.TabIndex = 0
        '
        'NestOpenFile
        '
        Me.NestOpenFile.FileName = "OpenFileDialog1"
        '
        'PipeDataPanel
        '
        Me.PipeDataPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PipeDataPanel.LengthEnable = True
        Me.PipeDataPanel.Location = New System.Drawing.Point(3, 89)
        Me.PipeDataPanel.Name = "PipeDataPanel"
        Me.PipeDataPanel.NowPipe = Nothing
        Me.PipeDataPanel.PipeNameEnable = False
        Me.PipeDataPanel.PipeNameString = "PipeMaterial"
        Me.PipeDataPanel.PipeODLock = True
        Me.PipeDataPanel.PipeTLock = True
        Me.PipeDataPanel.ShowGrade = False
        Me.PipeDataPanel.ShowLength = True
        Me.PipeDataPanel.ShowQty = True
        Me.PipeDataPanel.Size = New System.Drawing.Size(258, 194)
        Me.PipeDataPanel.TabIndex = 2
        '
        'PipePartEdit
        '
        Me.PipePartEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PipePartEdit.LengthEnable = True
        Me.PipePartEdit.Location = New System.Drawing.Point(3, 230)
        Me.PipePartEdit.Name = "PipePartEdit"
        Me.PipePartEdit.NowPipe = Nothing
        Me.PipePartEdit.PipeNameEnable = False
        Me.PipePartEdit.PipeNameString = "Pipe"
        Me.PipePartEdit.PipeODLock = True
        Me.PipePartEdit.PipeTLock = True
        Me.PipePartEdit.ShowGrade = False
        Me.PipePartEdit.ShowLength = False
        Me.PipePartEdit.ShowQty = True
        Me.PipePartEdit.Size = New System.Drawing.Size(264, 194)
        Me.PipePartEdit.TabIndex = 1
        '
        'PipeNestDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(819, 499)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "PipeNestDialog"
        Me.Text = "PipeNestDialog"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SelectTable.ResumeLayout(False)
        Me.PipeMaterialsTable.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.PipeMaterialBox.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.SuitablePipeListBox.ResumeLayout(False)
        Me.PipesTable.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.NestTable.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.PipeDataBox.ResumeLayout(False)
        Me.TableLayoutPanel8.ResumeLayout(False)
        Me.TableLayoutPanel8.PerformLayout()
        Me.TableLayoutPanel9.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents DrawBox As vdControls.vdFramedControl
    Friend WithEvents SelectTable As System.Windows.Forms.TabControl
    Friend WithEvents PipeMaterialsTable As System.Windows.Forms.TabPage
    Friend WithEvents PipesTable As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents PipeMaterialBox As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PipeMaterialList As System.Windows.Forms.ListView
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents AddPipe As System.Windows.Forms.Button
    Friend WithEvents ModifyPipe As System.Windows.Forms.Button
    Friend WithEvents DeletePipe As System.Windows.Forms.Button
    Friend WithEvents SaveMe As System.Windows.Forms.Button
    Friend WithEvents PipeDataPanel As PipeDataPanel
    Friend WithEvents SuitablePipeListBox As System.Windows.Forms.GroupBox
    Friend WithEvents NestTable As System.Windows.Forms.TabPage
    Friend WithEvents SuitablePipeList As System.Windows.Forms.ListView
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PipeList As System.Windows.Forms.ListView
    Friend WithEvents PipePartEdit As PipeDataPanel
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents AddPipePart As System.Windows.Forms.Button
    Friend WithEvents DeletePipePart As System.Windows.Forms.Button
    Friend WithEvents NestOpenFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents NestSaveFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents NestedList As System.Windows.Forms.TreeView
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents StartNest As System.Windows.Forms.Button
    Friend WithEvents SaveNested As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PipeDataBox As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel8 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PipeNameStr As System.Windows.Forms.Label
    Friend WithEvents DisWithSPStr As System.Windows.Forms.Label
    Friend WithEvents RotationStr As System.Windows.Forms.Label
    Friend WithEvents PipeName As System.Windows.Forms.TextBox
    Friend WithEvents DistanceWithSP As System.Windows.Forms.ComboBox
    Friend WithEvents Rotation As System.Windows.Forms.ComboBox
    Friend WithEvents IsReverse As System.Windows.Forms.CheckBox
    Friend WithEvents NoteStr As System.Windows.Forms.Label
    Friend WithEvents Note As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel9 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Modify As System.Windows.Forms.Button
    Friend WithEvents Delete As System.Windows.Forms.Button
    Friend WithEvents ModifyPipePart As System.Windows.Forms.Button
End Class
