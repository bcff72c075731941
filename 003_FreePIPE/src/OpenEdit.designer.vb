<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OpenEdit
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.BaseData = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.PipeOutDiameterStr = New System.Windows.Forms.Label()
        Me.PipeThicknessStr = New System.Windows.Forms.Label()
        Me.DisWithSPStr = New System.Windows.Forms.Label()
        Me.RotationStr = New System.Windows.Forms.Label()
        Me.ODUnit = New System.Windows.Forms.Label()
        Me.ThicknessUnit = New System.Windows.Forms.Label()
        Me.DistanceUnit = New System.Windows.Forms.Label()
        Me.RotationUnit = New System.Windows.Forms.Label()
        Me.OutDiameter = New System.Windows.Forms.ComboBox()
        Me.Thickness = New System.Windows.Forms.ComboBox()
        Me.DisWithSP = New System.Windows.Forms.ComboBox()
        Me.Rotation = New System.Windows.Forms.ComboBox()
        Me.OffsetStr = New System.Windows.Forms.Label()
        Me.OffsetUnit = New System.Windows.Forms.Label()
        Me.NoteStr = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Note = New System.Windows.Forms.TextBox()
        Me.Offset = New System.Windows.Forms.ComboBox()
        Me.SelectPanel = New System.Windows.Forms.TabControl()
        Me.SketchPanel = New System.Windows.Forms.TabPage()
        Me.SketchBox = New System.Windows.Forms.PictureBox()
        Me.DrawingPanel = New System.Windows.Forms.TabPage()
        Me.DrawBox = New vdControls.vdFramedControl()
        Me.ShapeSelect = New System.Windows.Forms.TabPage()
        Me.UpdateShape = New System.Windows.Forms.Button()
        Me.FileBox = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel9 = New System.Windows.Forms.TableLayoutPanel()
        Me.FileNameStr = New System.Windows.Forms.Label()
        Me.SelectPath = New System.Windows.Forms.Button()
        Me.FileName = New System.Windows.Forms.TextBox()
        Me.RectangleBox = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel()
        Me.Rect_Cp_X_Str = New System.Windows.Forms.Label()
        Me.Rect_Cp_Y_Str = New System.Windows.Forms.Label()
        Me.Rect_L_Str = New System.Windows.Forms.Label()
        Me.Rect_Cp_X = New System.Windows.Forms.ComboBox()
        Me.Rect_Cp_Y = New System.Windows.Forms.ComboBox()
        Me.Rect_L = New System.Windows.Forms.ComboBox()
        Me.Rect_W_Str = New System.Windows.Forms.Label()
        Me.Rect_Arc_R_Str = New System.Windows.Forms.Label()
        Me.Rect_W = New System.Windows.Forms.ComboBox()
        Me.Rect_Arc_R = New System.Windows.Forms.ComboBox()
        Me.WithArc = New System.Windows.Forms.CheckBox()
        Me.CircleBox = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.Circle_Cp_X_Str = New System.Windows.Forms.Label()
        Me.Circle_Cp_Y_Str = New System.Windows.Forms.Label()
        Me.Circle_R_Str = New System.Windows.Forms.Label()
        Me.Circle_Cp_X = New System.Windows.Forms.ComboBox()
        Me.Circle_Cp_Y = New System.Windows.Forms.ComboBox()
        Me.Circle_R = New System.Windows.Forms.ComboBox()
        Me.TypeSelectStr = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.CircleOpen = New System.Windows.Forms.RadioButton()
        Me.RectangleOpen = New System.Windows.Forms.RadioButton()
        Me.FromFileOpen = New System.Windows.Forms.RadioButton()
        Me.OpenDrawingDialog = New System.Windows.Forms.OpenFileDialog()
        Me.MyBevelPanel = New FreePIPE.BevelEdit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.BaseData.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SelectPanel.SuspendLayout()
        Me.SketchPanel.SuspendLayout()
        CType(Me.SketchBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DrawingPanel.SuspendLayout()
        Me.ShapeSelect.SuspendLayout()
        Me.FileBox.SuspendLayout()
        Me.TableLayoutPanel9.SuspendLayout()
        Me.RectangleBox.SuspendLayout()
        Me.TableLayoutPanel8.SuspendLayout()
        Me.CircleBox.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.TypeSelectStr.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(432, 548)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(218, 35)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(103, 29)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "确定"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel_Button.Location = New System.Drawing.Point(112, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(103, 29)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "取消"
        '
        'BaseData
        '
        Me.BaseData.Controls.Add(Me.TableLayoutPanel2)
        Me.BaseData.Location = New System.Drawing.Point(334, 326)
        Me.BaseData.Name = "BaseData"
        Me.BaseData.Size = New System.Drawing.Size(315, 185)
        Me.BaseData.TabIndex = 4
        Me.BaseData.TabStop = False
        Me.BaseData.Text = "BaseData"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.PipeOutDiameterStr, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.PipeThicknessStr, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.DisWithSPStr, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.RotationStr, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.ODUnit, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.ThicknessUnit, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.DistanceUnit, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.RotationUnit, 2, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.OutDiameter, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Thickness, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.DisWithSP, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Rotation, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.OffsetStr, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.OffsetUnit, 2, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.NoteStr, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 2, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Note, 1, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Offset, 1, 4)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 6
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66666!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66666!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66666!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66666!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(309, 165)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'PipeOutDiameterStr
        '
        Me.PipeOutDiameterStr.AutoSize = True
        Me.PipeOutDiameterStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PipeOutDiameterStr.Location = New System.Drawing.Point(3, 0)
        Me.PipeOutDiameterStr.Name = "PipeOutDiameterStr"
        Me.PipeOutDiameterStr.Size = New System.Drawing.Size(94, 27)
        Me.PipeOutDiameterStr.TabIndex = 0
        Me.PipeOutDiameterStr.Text = "OD"
        '
        'PipeThicknessStr
        '
        Me.PipeThicknessStr.AutoSize = True
        Me.PipeThicknessStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PipeThicknessStr.Location = New System.Drawing.Point(3, 27)
        Me.PipeThicknessStr.Name = "PipeThicknessStr"
        Me.PipeThicknessStr.Size = New System.Drawing.Size(94, 27)
        Me.PipeThicknessStr.TabIndex = 1
        Me.PipeThicknessStr.Text = "Thickness"
        '
        'DisWithSPStr
        '
        Me.DisWithSPStr.AutoSize = True
        Me.DisWithSPStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DisWithSPStr.Location = New System.Drawing.Point(3, 54)
        Me.DisWithSPStr.Name = "DisWithSPStr"
        Me.DisWithSPStr.Size = New System.Drawing.Size(94, 27)
        Me.DisWithSPStr.TabIndex = 2
        Me.DisWithSPStr.Text = "Distance"
        '
        'RotationStr
        '
        Me.RotationStr.AutoSize = True
        Me.RotationStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RotationStr.Location = New System.Drawing.Point(3, 81)
        Me.RotationStr.Name = "RotationStr"
        Me.RotationStr.Size = New System.Drawing.Size(94, 27)
        Me.RotationStr.TabIndex = 3
        Me.RotationStr.Text = "Rotation"
        '
        'ODUnit
        '
        Me.ODUnit.AutoSize = True
        Me.ODUnit.Location = New System.Drawing.Point(252, 0)
        Me.ODUnit.Name = "ODUnit"
        Me.ODUnit.Size = New System.Drawing.Size(17, 12)
        Me.ODUnit.TabIndex = 4
        Me.ODUnit.Text = "mm"
        '
        'ThicknessUnit
        '
        Me.ThicknessUnit.AutoSize = True
        Me.ThicknessUnit.Location = New System.Drawing.Point(252, 27)
        Me.ThicknessUnit.Name = "ThicknessUnit"
        Me.ThicknessUnit.Size = New System.Drawing.Size(17, 12)
        Me.ThicknessUnit.TabIndex = 5
        Me.ThicknessUnit.Text = "mm"
        '
        'DistanceUnit
        '
        Me.DistanceUnit.AutoSize = True
        Me.DistanceUnit.Location = New System.Drawing.Point(252, 54)
        Me.DistanceUnit.Name = "DistanceUnit"
        Me.DistanceUnit.Size = New System.Drawing.Size(17, 12)
        Me.DistanceUnit.TabIndex = 6
        Me.DistanceUnit.Text = "mm"
        '
        'RotationUnit
        '
        Me.RotationUnit.AutoSize = True
        Me.RotationUnit.Location = New System.Drawing.Point(252, 81)
        Me.RotationUnit.Name = "RotationUnit"
        Me.RotationUnit.Size = New System.Drawing.Size(41, 12)
        Me.RotationUnit.TabIndex = 7
        Me.RotationUnit.Text = "Degree"
        '
        'OutDiameter
        '
        Me.OutDiameter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OutDiameter.FormattingEnabled = True
        Me.OutDiameter.Location = New System.Drawing.Point(103, 3)
        Me.OutDiameter.Name = "OutDiameter"
        Me.OutDiameter.Size = New System.Drawing.Size(143, 20)
        Me.OutDiameter.TabIndex = 8
        '
        'Thickness
        '
        Me.Thickness.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Thickness.FormattingEnabled = True
        Me.Thickness.Location = New System.Drawing.Point(103, 30)
        Me.Thickness.Name = "Thickness"
        Me.Thickness.Size = New System.Drawing.Size(143, 20)
        Me.Thickness.TabIndex = 9
        '
        'DisWithSP
        '
        Me.DisWithSP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DisWithSP.FormattingEnabled = True
        Me.DisWithSP.Location = New System.Drawing.Point(103, 57)
        Me.DisWithSP.Name = "DisWithSP"
        Me.DisWithSP.Size = New System.Drawing.Size(143, 20)
        Me.DisWithSP.TabIndex = 10
        '
        'Rotation
        '
        Me.Rotation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Rotation.FormattingEnabled = True
        Me.Rotation.Location = New System.Drawing.Point(103, 84)
        Me.Rotation.Name = "Rotation"
        Me.Rotation.Size = New System.Drawing.Size(143, 20)
        Me.Rotation.TabIndex = 11
        '
        'OffsetStr
        '
        Me.OffsetStr.AutoSize = True
        Me.OffsetStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OffsetStr.Location = New System.Drawing.Point(3, 108)
        Me.OffsetStr.Name = "OffsetStr"
        Me.OffsetStr.Size = New System.Drawing.Size(94, 27)
        Me.OffsetStr.TabIndex = 12
        Me.OffsetStr.Text = "Offset"
        '
        'OffsetUnit
        '
        Me.OffsetUnit.AutoSize = True
        Me.OffsetUnit.Location = New System.Drawing.Point(252, 108)
        Me.OffsetUnit.Name = "OffsetUnit"
        Me.OffsetUnit.Size = New System.Drawing.Size(17, 12)
        Me.OffsetUnit.TabIndex = 13
        Me.OffsetUnit.Text = "mm"
        '
        'NoteStr
        '
        Me.NoteStr.AutoSize = True
        Me.NoteStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NoteStr.Location = New System.Drawing.Point(3, 135)
        Me.NoteStr.Name = "NoteStr"
        Me.NoteStr.Size = New System.Drawing.Size(94, 30)
        Me.NoteStr.TabIndex = 14
        Me.NoteStr.Text = "Note"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(252, 135)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(0, 12)
        Me.Label4.TabIndex = 15
        '
        'Note
        '
        Me.Note.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Note.Location = New System.Drawing.Point(103, 138)
        Me.Note.Name = "Note"
        Me.Note.Size = New System.Drawing.Size(143, 21)
        Me.Note.TabIndex = 16
        '
        'Offset
        '
        Me.Offset.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Offset.FormattingEnabled = True
        Me.Offset.Location = New System.Drawing.Point(103, 111)
        Me.Offset.Name = "Offset"
        Me.Offset.Size = New System.Drawing.Size(143, 20)
        Me.Offset.TabIndex = 17
        '
        'SelectPanel
        '
        Me.SelectPanel.Controls.Add(Me.SketchPanel)
        Me.SelectPanel.Controls.Add(Me.DrawingPanel)
        Me.SelectPanel.Controls.Add(Me.ShapeSelect)
        Me.SelectPanel.Location = New System.Drawing.Point(12, 12)
        Me.SelectPanel.Name = "SelectPanel"
        Me.SelectPanel.SelectedIndex = 0
        Me.SelectPanel.Size = New System.Drawing.Size(637, 308)
        Me.SelectPanel.TabIndex = 6
        '
        'SketchPanel
        '
        Me.SketchPanel.Controls.Add(Me.SketchBox)
        Me.SketchPanel.Location = New System.Drawing.Point(4, 22)
        Me.SketchPanel.Name = "SketchPanel"
        Me.SketchPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.SketchPanel.Size = New System.Drawing.Size(629, 282)
        Me.SketchPanel.TabIndex = 0
        Me.SketchPanel.Text = "Sketch"
        Me.SketchPanel.UseVisualStyleBackColor = True
        '
        'SketchBox
        '
        Me.SketchBox.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.SketchBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SketchBox.Image = My.Resources.Resources.OpenSketch
        Me.SketchBox.Location = New System.Drawing.Point(3, 3)
        Me.SketchBox.Name = "SketchBox"
        Me.SketchBox.Size = New System.Drawing.Size(623, 276)
        Me.SketchBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.SketchBox.TabIndex = 2
        Me.SketchBox.TabStop = False
        '
        'DrawingPanel
        '
        Me.DrawingPanel.Controls.Add(Me.DrawBox)
        Me.DrawingPanel.Location = New System.Drawing.Point(4, 22)
        Me.DrawingPanel.Name = "DrawingPanel"
        Me.DrawingPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.DrawingPanel.Size = New System.Drawing.Size(629, 282)
        Me.DrawingPanel.TabIndex = 1
        Me.DrawingPanel.Text = "Drawing"
        Me.DrawingPanel.UseVisualStyleBackColor = True
        '
        'DrawBox
        '
        Me.DrawBox.AccessibleRole = System.Windows.Forms.AccessibleRole.Pane
        Me.DrawBox.DisplayPolarCoord = False
        Me.DrawBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DrawBox.HistoryLines = CType(3UI, UInteger)
        Me.DrawBox.Location = New System.Drawing.Point(3, 3)
        Me.DrawBox.Name = "DrawBox"
        Me.DrawBox.PropertyGridWidth = CType(250UI, UInteger)
        Me.DrawBox.Size = New System.Drawing.Size(623, 276)
        Me.DrawBox.TabIndex = 0
        '
        'ShapeSelect
        '
        Me.ShapeSelect.Controls.Add(Me.UpdateShape)
        Me.ShapeSelect.Controls.Add(Me.FileBox)
        Me.ShapeSelect.Controls.Add(Me.RectangleBox)
        Me.ShapeSelect.Controls.Add(Me.CircleBox)
        Me.ShapeSelect.Controls.Add(Me.TypeSelectStr)
        Me.ShapeSelect.Location = New System.Drawing.Point(4, 22)
        Me.ShapeSelect.Name = "ShapeSelect"
        Me.ShapeSelect.Padding = New System.Windows.Forms.Padding(3)
        Me.ShapeSelect.Size = New System.Drawing.Size(629, 282)
        Me.ShapeSelect.TabIndex = 2
        Me.ShapeSelect.Text = "Select"
        Me.ShapeSelect.UseVisualStyleBackColor = True
        '
        'UpdateShape
        '
        Me.UpdateShape.Location = New System.Drawing.Point(10, 248)
        Me.UpdateShape.Name = "UpdateShape"
        Me.UpdateShape.Size = New System.Drawing.Size(118, 28)
        Me.UpdateShape.TabIndex = 4
        Me.UpdateShape.Text = "Update"
        Me.UpdateShape.UseVisualStyleBackColor = True
        '
        'FileBox
        '
        Me.FileBox.Controls.Add(Me.TableLayoutPanel9)
        Me.FileBox.Location = New System.Drawing.Point(10, 194)
        Me.FileBox.Name = "FileBox"
        Me.FileBox.Size = New System.Drawing.Size(613, 50)
        Me.FileBox.TabIndex = 3
        Me.FileBox.TabStop = False
        Me.FileBox.Text = "File"
        '
        'TableLayoutPanel9
        '
        Me.TableLayoutPanel9.ColumnCount = 3
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel9.Controls.Add(Me.FileNameStr, 0, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.SelectPath, 2, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.FileName, 1, 0)
        Me.TableLayoutPanel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel9.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel9.Name = "TableLayoutPanel9"
        Me.TableLayoutPanel9.RowCount = 1
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel9.Size = New System.Drawing.Size(607, 30)
        Me.TableLayoutPanel9.TabIndex = 0
        '
        'FileNameStr
        '
        Me.FileNameStr.AutoSize = True
        Me.FileNameStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FileNameStr.Location = New System.Drawing.Point(3, 0)
        Me.FileNameStr.Name = "FileNameStr"
        Me.FileNameStr.Size = New System.Drawing.Size(74, 30)
        Me.FileNameStr.TabIndex = 0
        Me.FileNameStr.Text = "FileName"
        '
        'SelectPath
        '
        Me.SelectPath.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectPath.Location = New System.Drawing.Point(550, 3)
        Me.SelectPath.Name = "SelectPath"
        Me.SelectPath.Size = New System.Drawing.Size(54, 24)
        Me.SelectPath.TabIndex = 2
        Me.SelectPath.Text = "..."
        Me.SelectPath.UseVisualStyleBackColor = True
        '
        'FileName
        '
        Me.FileName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FileName.Location = New System.Drawing.Point(83, 3)
        Me.FileName.Name = "FileName"
        Me.FileName.ReadOnly = True
        Me.FileName.Size = New System.Drawing.Size(461, 21)
        Me.FileName.TabIndex = 3
        '
        'RectangleBox
        '
        Me.RectangleBox.Controls.Add(Me.TableLayoutPanel8)
        Me.RectangleBox.Location = New System.Drawing.Point(337, 6)
        Me.RectangleBox.Name = "RectangleBox"
        Me.RectangleBox.Size = New System.Drawing.Size(286, 160)
        Me.RectangleBox.TabIndex = 2
        Me.RectangleBox.TabStop = False
        Me.RectangleBox.Text = "RectangleData"
        '
        'TableLayoutPanel8
        '
        Me.TableLayoutPanel8.ColumnCount = 2
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel8.Controls.Add(Me.Rect_Cp_X_Str, 0, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.Rect_Cp_Y_Str, 0, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.Rect_L_Str, 0, 2)
        Me.TableLayoutPanel8.Controls.Add(Me.Rect_Cp_X, 1, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.Rect_Cp_Y, 1, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.Rect_L, 1, 2)
        Me.TableLayoutPanel8.Controls.Add(Me.Rect_W_Str, 0, 3)
        Me.TableLayoutPanel8.Controls.Add(Me.Rect_Arc_R_Str, 0, 5)
        Me.TableLayoutPanel8.Controls.Add(Me.Rect_W, 1, 3)
        Me.TableLayoutPanel8.Controls.Add(Me.Rect_Arc_R, 1, 5)
        Me.TableLayoutPanel8.Controls.Add(Me.WithArc, 1, 4)
        Me.TableLayoutPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel8.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        Me.TableLayoutPanel8.RowCount = 6
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel8.Size = New System.Drawing.Size(280, 140)
        Me.TableLayoutPanel8.TabIndex = 1
        '
        'Rect_Cp_X_Str
        '
        Me.Rect_Cp_X_Str.AutoSize = True
        Me.Rect_Cp_X_Str.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Rect_Cp_X_Str.Location = New System.Drawing.Point(3, 0)
        Me.Rect_Cp_X_Str.Name = "Rect_Cp_X_Str"
        Me.Rect_Cp_X_Str.Size = New System.Drawing.Size(74, 23)
        Me.Rect_Cp_X_Str.TabIndex = 0
        Me.Rect_Cp_X_Str.Text = "Center_X"
        '
        'Rect_Cp_Y_Str
        '
        Me.Rect_Cp_Y_Str.AutoSize = True
        Me.Rect_Cp_Y_Str.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Rect_Cp_Y_Str.Location = New System.Drawing.Point(3, 23)
        Me.Rect_Cp_Y_Str.Name = "Rect_Cp_Y_Str"
        Me.Rect_Cp_Y_Str.Size = New System.Drawing.Size(74, 23)
        Me.Rect_Cp_Y_Str.TabIndex = 1
        Me.Rect_Cp_Y_Str.Text = "Center_Y"
        '
        'Rect_L_Str
        '
        Me.Rect_L_Str.AutoSize = True
        Me.Rect_L_Str.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Rect_L_Str.Location = New System.Drawing.Point(3, 46)
        Me.Rect_L_Str.Name = "Rect_L_Str"
        Me.Rect_L_Str.Size = New System.Drawing.Size(74, 23)
        Me.Rect_L_Str.TabIndex = 2
        Me.Rect_L_Str.Text = "Length"
        '
        'Rect_Cp_X
        '
        Me.Rect_Cp_X.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Rect_Cp_X.FormattingEnabled = True
        Me.Rect_Cp_X.Location = New System.Drawing.Point(83, 3)
        Me.Rect_Cp_X.Name = "Rect_Cp_X"
        Me.Rect_Cp_X.Size = New System.Drawing.Size(194, 20)
        Me.Rect_Cp_X.TabIndex = 3
        '
        'Rect_Cp_Y
        '
        Me.Rect_Cp_Y.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Rect_Cp_Y.FormattingEnabled = True
        Me.Rect_Cp_Y.Location = New System.Drawing.Point(83, 26)
        Me.Rect_Cp_Y.Name = "Rect_Cp_Y"
        Me.Rect_Cp_Y.Size = New System.Drawing.Size(194, 20)
        Me.Rect_Cp_Y.TabIndex = 4
        '
        'Rect_L
        '
        Me.Rect_L.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Rect_L.FormattingEnabled = True
        Me.Rect_L.Location = New System.Drawing.Point(83, 49)
        Me.Rect_L.Name = "Rect_L"
        Me.Rect_L.Size = New System.Drawing.Size(194, 20)
        Me.Rect_L.TabIndex = 5
        '
        'Rect_W_Str
        '
        Me.Rect_W_Str.AutoSize = True
        Me.Rect_W_Str.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Rect_W_Str.Location = New System.Drawing.Point(3, 69)
        Me.Rect_W_Str.Name = "Rect_W_Str"
        Me.Rect_W_Str.Size = New System.Drawing.Size(74, 23)
        Me.Rect_W_Str.TabIndex = 6
        Me.Rect_W_Str.Text = "Width"
        '
        'Rect_Arc_R_Str
        '
        Me.Rect_Arc_R_Str.AutoSize = True
        Me.Rect_Arc_R_Str.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Rect_Arc_R_Str.Location = New System.Drawing.Point(3, 115)
        Me.Rect_Arc_R_Str.Name = "Rect_Arc_R_Str"
        Me.Rect_Arc_R_Str.Size = New System.Drawing.Size(74, 25)
        Me.Rect_Arc_R_Str.TabIndex = 7
        Me.Rect_Arc_R_Str.Text = "Radius"
        '
        'Rect_W
        '
        Me.Rect_W.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Rect_W.FormattingEnabled = True
        Me.Rect_W.Location = New System.Drawing.Point(83, 72)
        Me.Rect_W.Name = "Rect_W"
        Me.Rect_W.Size = New System.Drawing.Size(194, 20)
        Me.Rect_W.TabIndex = 8
        '
        'Rect_Arc_R
        '
        Me.Rect_Arc_R.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Rect_Arc_R.FormattingEnabled = True
        Me.Rect_Arc_R.Location = New System.Drawing.Point(83, 118)
        Me.Rect_Arc_R.Name = "Rect_Arc_R"
        Me.Rect_Arc_R.Size = New System.Drawing.Size(194, 20)
        Me.Rect_Arc_R.TabIndex = 9
        '
        'WithArc
        '
        Me.WithArc.AutoSize = True
        Me.WithArc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WithArc.Location = New System.Drawing.Point(83, 95)
        Me.WithArc.Name = "WithArc"
        Me.WithArc.Size = New System.Drawing.Size(194, 17)
        Me.WithArc.TabIndex = 10
        Me.WithArc.Text = "WithArc"
        Me.WithArc.UseVisualStyleBackColor = True
        '
        'CircleBox
        '
        Me.CircleBox.Controls.Add(Me.TableLayoutPanel7)
        Me.CircleBox.Location = New System.Drawing.Point(10, 99)
        Me.CircleBox.Name = "CircleBox"
        Me.CircleBox.Size = New System.Drawing.Size(321, 91)
        Me.CircleBox.TabIndex = 1
        Me.CircleBox.TabStop = False
        Me.CircleBox.Text = "CircleData"
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.ColumnCount = 2
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel7.Controls.Add(Me.Circle_Cp_X_Str, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.Circle_Cp_Y_Str, 0, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.Circle_R_Str, 0, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.Circle_Cp_X, 1, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.Circle_Cp_Y, 1, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.Circle_R, 1, 2)
        Me.TableLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 3
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(315, 71)
        Me.TableLayoutPanel7.TabIndex = 0
        '
        'Circle_Cp_X_Str
        '
        Me.Circle_Cp_X_Str.AutoSize = True
        Me.Circle_Cp_X_Str.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Circle_Cp_X_Str.Location = New System.Drawing.Point(3, 0)
        Me.Circle_Cp_X_Str.Name = "Circle_Cp_X_Str"
        Me.Circle_Cp_X_Str.Size = New System.Drawing.Size(74, 23)
        Me.Circle_Cp_X_Str.TabIndex = 0
        Me.Circle_Cp_X_Str.Text = "Center_X"
        '
        'Circle_Cp_Y_Str
        '
        Me.Circle_Cp_Y_Str.AutoSize = True
        Me.Circle_Cp_Y_Str.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Circle_Cp_Y_Str.Location = New System.Drawing.Point(3, 23)
        Me.Circle_Cp_Y_Str.Name = "Circle_Cp_Y_Str"
        Me.Circle_Cp_Y_Str.Size = New System.Drawing.Size(74, 23)
        Me.Circle_Cp_Y_Str.TabIndex = 1
        Me.Circle_Cp_Y_Str.Text = "Center_Y"
        '
        'Circle_R_Str
        '
        Me.Circle_R_Str.AutoSize = True
        Me.Circle_R_Str.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Circle_R_Str.Location = New System.Drawing.Point(3, 46)
        Me.Circle_R_Str.Name = "Circle_R_Str"
        Me.Circle_R_Str.Size = New System.Drawing.Size(74, 25)
        Me.Circle_R_Str.TabIndex = 2
        Me.Circle_R_Str.Text = "Radius"
        '
        'Circle_Cp_X
        '
        Me.Circle_Cp_X.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Circle_Cp_X.FormattingEnabled = True
        Me.Circle_Cp_X.Location = New System.Drawing.Point(83, 3)
        Me.Circle_Cp_X.Name = "Circle_Cp_X"
        Me.Circle_Cp_X.Size = New System.Drawing.Size(229, 20)
        Me.Circle_Cp_X.TabIndex = 3
        '
        'Circle_Cp_Y
        '
        Me.Circle_Cp_Y.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Circle_Cp_Y.FormattingEnabled = True
        Me.Circle_Cp_Y.Location = New System.Drawing.Point(83, 26)
        Me.Circle_Cp_Y.Name = "Circle_Cp_Y"
        Me.Circle_Cp_Y.Size = New System.Drawing.Size(229, 20)
        Me.Circle_Cp_Y.TabIndex = 4
        '
        'Circle_R
        '
        Me.Circle_R.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Circle_R.FormattingEnabled = True
        Me.Circle_R.Location = New System.Drawing.Point(83, 49)
        Me.Circle_R.Name = "Circle_R"
        Me.Circle_R.Size = New System.Drawing.Size(229, 20)
        Me.Circle_R.TabIndex = 5
        '
        'TypeSelectStr
        '
        Me.TypeSelectStr.Controls.Add(Me.TableLayoutPanel6)
        Me.TypeSelectStr.Location = New System.Drawing.Point(10, 6)
        Me.TypeSelectStr.Name = "TypeSelectStr"
        Me.TypeSelectStr.Size = New System.Drawing.Size(321, 90)
        Me.TypeSelectStr.TabIndex = 0
        Me.TypeSelectStr.TabStop = False
        Me.TypeSelectStr.Text = "OpenType"
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.ColumnCount = 1
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.CircleOpen, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.RectangleOpen, 0, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.FromFileOpen, 0, 2)
        Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 3
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(315, 70)
        Me.TableLayoutPanel6.TabIndex = 0
        '
        'CircleOpen
        '
        Me.CircleOpen.AutoSize = True
        Me.CircleOpen.Checked = True
        Me.CircleOpen.Location = New System.Drawing.Point(3, 3)
        Me.CircleOpen.Name = "CircleOpen"
        Me.CircleOpen.Size = New System.Drawing.Size(59, 16)
        Me.CircleOpen.TabIndex = 0
        Me.CircleOpen.TabStop = True
        Me.CircleOpen.Text = "Circle"
        Me.CircleOpen.UseVisualStyleBackColor = True
        '
        'RectangleOpen
        '
        Me.RectangleOpen.AutoSize = True
        Me.RectangleOpen.Location = New System.Drawing.Point(3, 26)
        Me.RectangleOpen.Name = "RectangleOpen"
        Me.RectangleOpen.Size = New System.Drawing.Size(77, 16)
        Me.RectangleOpen.TabIndex = 1
        Me.RectangleOpen.Text = "Rectangle"
        Me.RectangleOpen.UseVisualStyleBackColor = True
        '
        'FromFileOpen
        '
        Me.FromFileOpen.AutoSize = True
        Me.FromFileOpen.Location = New System.Drawing.Point(3, 49)
        Me.FromFileOpen.Name = "FromFileOpen"
        Me.FromFileOpen.Size = New System.Drawing.Size(125, 16)
        Me.FromFileOpen.TabIndex = 2
        Me.FromFileOpen.Text = "From Drawing File"
        Me.FromFileOpen.UseVisualStyleBackColor = True
        '
        'OpenDrawingDialog
        '
        Me.OpenDrawingDialog.FileName = "OpenFileDialog1"
        '
        'MyBevelPanel
        '
        Me.MyBevelPanel.Display8PDB = False
        Me.MyBevelPanel.DisplayDB = True
        Me.MyBevelPanel.DisplayFB = True
        Me.MyBevelPanel.Location = New System.Drawing.Point(12, 326)
        Me.MyBevelPanel.MaximumSize = New System.Drawing.Size(500, 450)
        Me.MyBevelPanel.MinimumSize = New System.Drawing.Size(300, 250)
        Me.MyBevelPanel.Name = "MyBevelPanel"
        Me.MyBevelPanel.Size = New System.Drawing.Size(316, 257)
        Me.MyBevelPanel.TabIndex = 7
        '
        'OpenEdit
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(662, 594)
        Me.Controls.Add(Me.MyBevelPanel)
        Me.Controls.Add(Me.SelectPanel)
        Me.Controls.Add(Me.BaseData)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OpenEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "OpenEdit"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.BaseData.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.SelectPanel.ResumeLayout(False)
        Me.SketchPanel.ResumeLayout(False)
        CType(Me.SketchBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DrawingPanel.ResumeLayout(False)
        Me.ShapeSelect.ResumeLayout(False)
        Me.FileBox.ResumeLayout(False)
        Me.TableLayoutPanel9.ResumeLayout(False)
        Me.TableLayoutPanel9.PerformLayout()
        Me.RectangleBox.ResumeLayout(False)
        Me.TableLayoutPanel8.ResumeLayout(False)
        Me.TableLayoutPanel8.PerformLayout()
        Me.CircleBox.ResumeLayout(False)
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        Me.TypeSelectStr.ResumeLayout(False)
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents BaseData As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PipeOutDiameterStr As System.Windows.Forms.Label
    Friend WithEvents PipeThicknessStr As System.Windows.Forms.Label
    Friend WithEvents DisWithSPStr As System.Windows.Forms.Label
    Friend WithEvents RotationStr As System.Windows.Forms.Label
    Friend WithEvents ODUnit As System.Windows.Forms.Label
    Friend WithEvents ThicknessUnit As System.Windows.Forms.Label
    Friend WithEvents DistanceUnit As System.Windows.Forms.Label
    Friend WithEvents RotationUnit As System.Windows.Forms.Label
    Friend WithEvents OutDiameter As System.Windows.Forms.ComboBox
    Friend WithEvents Thickness As System.Windows.Forms.ComboBox
    Friend WithEvents DisWithSP As System.Windows.Forms.ComboBox
    Friend WithEvents Rotation As System.Windows.Forms.ComboBox
    Friend WithEvents OffsetStr As System.Windows.Forms.Label
    Friend WithEvents OffsetUnit As System.Windows.Forms.Label
    Friend WithEvents NoteStr As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Note As System.Windows.Forms.TextBox
    Friend WithEvents Offset As System.Windows.Forms.ComboBox
    Friend WithEvents SelectPanel As System.Windows.Forms.TabControl
    Friend WithEvents SketchPanel As System.Windows.Forms.TabPage
    Friend WithEvents SketchBox As System.Windows.Forms.PictureBox
    Friend WithEvents DrawingPanel As System.Windows.Forms.TabPage
    Friend WithEvents ShapeSelect As System.Windows.Forms.TabPage
    Friend WithEvents RectangleBox As System.Windows.Forms.GroupBox
    Friend WithEvents CircleBox As System.Windows.Forms.GroupBox
    Friend WithEvents TypeSelectStr As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents CircleOpen As System.Windows.Forms.RadioButton
    Friend WithEvents RectangleOpen As System.Windows.Forms.RadioButton
    Friend WithEvents FromFileOpen As System.Windows.Forms.RadioButton
    Friend WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Circle_Cp_X_Str As System.Windows.Forms.Label
    Friend WithEvents Circle_Cp_Y_Str As System.Windows.Forms.Label
    Friend WithEvents Circle_R_Str As System.Windows.Forms.Label
    Friend WithEvents Circle_Cp_X As System.Windows.Forms.ComboBox
    Friend WithEvents Circle_Cp_Y As System.Windows.Forms.ComboBox
    Friend WithEvents Circle_R As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutPanel8 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Rect_Cp_X_Str As System.Windows.Forms.Label
    Friend WithEvents Rect_Cp_Y_Str As System.Windows.Forms.Label
    Friend WithEvents Rect_L_Str As System.Windows.Forms.Label
    Friend WithEvents Rect_Cp_X As System.Windows.Forms.ComboBox
    Friend WithEvents Rect_Cp_Y As System.Windows.Forms.ComboBox
    Friend WithEvents Rect_L As System.Windows.Forms.ComboBox
    Friend WithEvents Rect_W_Str As System.Windows.Forms.Label
    Friend WithEvents Rect_Arc_R_Str As System.Windows.Forms.Label
    Friend WithEvents Rect_W As System.Windows.Forms.ComboBox
    Friend WithEvents Rect_Arc_R As System.Windows.Forms.ComboBox
    Friend WithEvents WithArc As System.Windows.Forms.CheckBox
    Friend WithEvents FileBox As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel9 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FileNameStr As System.Windows.Forms.Label
    Friend WithEvents SelectPath As System.Windows.Forms.Button
    Friend WithEvents FileName As System.Windows.Forms.TextBox
    Friend WithEvents OpenDrawingDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents UpdateShape As System.Windows.Forms.Button
    Friend WithEvents DrawBox As vdControls.vdFramedControl
    Friend WithEvents MyBevelPanel As FreePIPE.BevelEdit


End Class
