<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TrevetEdit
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.BaseData = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.PipeOutDiameterStr = New System.Windows.Forms.Label
        Me.PipeThicknessStr = New System.Windows.Forms.Label
        Me.DisWithSPStr = New System.Windows.Forms.Label
        Me.RotationStr = New System.Windows.Forms.Label
        Me.ODUnit = New System.Windows.Forms.Label
        Me.ThicknessUnit = New System.Windows.Forms.Label
        Me.DistanceUnit = New System.Windows.Forms.Label
        Me.RotationUnit = New System.Windows.Forms.Label
        Me.OutDiameter = New System.Windows.Forms.ComboBox
        Me.Thickness = New System.Windows.Forms.ComboBox
        Me.DisWithSP = New System.Windows.Forms.ComboBox
        Me.Rotation = New System.Windows.Forms.ComboBox
        Me.AngleStr = New System.Windows.Forms.Label
        Me.AngleUnit = New System.Windows.Forms.Label
        Me.NoteStr = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Note = New System.Windows.Forms.TextBox
        Me.Angle = New System.Windows.Forms.ComboBox
        Me.MainPipe_ODStr = New System.Windows.Forms.Label
        Me.MainPipe_TStr = New System.Windows.Forms.Label
        Me.MainPipe_OD = New System.Windows.Forms.ComboBox
        Me.MainPipe_T = New System.Windows.Forms.ComboBox
        Me.MPODUnit = New System.Windows.Forms.Label
        Me.MPTUnit = New System.Windows.Forms.Label
        Me.Angle1Str = New System.Windows.Forms.Label
        Me.Angle1Unit = New System.Windows.Forms.Label
        Me.Angle2Str = New System.Windows.Forms.Label
        Me.Angle2Unit = New System.Windows.Forms.Label
        Me.Angle1 = New System.Windows.Forms.ComboBox
        Me.Angle2 = New System.Windows.Forms.ComboBox
        Me.SubPipe_ODStr = New System.Windows.Forms.Label
        Me.SubPipe_TStr = New System.Windows.Forms.Label
        Me.SubPipe_ODUnit = New System.Windows.Forms.Label
        Me.SubPipe_TUnit = New System.Windows.Forms.Label
        Me.SubPipe_OD = New System.Windows.Forms.ComboBox
        Me.SubPipe_T = New System.Windows.Forms.ComboBox
        Me.SketchBox = New System.Windows.Forms.PictureBox
        Me.MyBevelPanel = New FreePIPE.BevelEdit
        Me.TableLayoutPanel1.SuspendLayout()
        Me.BaseData.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.SketchBox, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(457, 579)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(202, 37)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(95, 31)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "确定"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel_Button.Location = New System.Drawing.Point(104, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(95, 31)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "取消"
        '
        'BaseData
        '
        Me.BaseData.Controls.Add(Me.TableLayoutPanel2)
        Me.BaseData.Location = New System.Drawing.Point(13, 283)
        Me.BaseData.Name = "BaseData"
        Me.BaseData.Size = New System.Drawing.Size(295, 339)
        Me.BaseData.TabIndex = 8
        Me.BaseData.TabStop = False
        Me.BaseData.Text = "BaseData"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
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
        Me.TableLayoutPanel2.Controls.Add(Me.AngleStr, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.AngleUnit, 2, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.NoteStr, 0, 11)
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 2, 11)
        Me.TableLayoutPanel2.Controls.Add(Me.Note, 1, 11)
        Me.TableLayoutPanel2.Controls.Add(Me.Angle, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.MainPipe_ODStr, 0, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.MainPipe_TStr, 0, 8)
        Me.TableLayoutPanel2.Controls.Add(Me.MainPipe_OD, 1, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.MainPipe_T, 1, 8)
        Me.TableLayoutPanel2.Controls.Add(Me.MPODUnit, 2, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.MPTUnit, 2, 8)
        Me.TableLayoutPanel2.Controls.Add(Me.Angle1Str, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Angle1Unit, 2, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Angle2Str, 0, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.Angle2Unit, 2, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.Angle1, 1, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Angle2, 1, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.SubPipe_ODStr, 0, 9)
        Me.TableLayoutPanel2.Controls.Add(Me.SubPipe_TStr, 0, 10)
        Me.TableLayoutPanel2.Controls.Add(Me.SubPipe_ODUnit, 2, 9)
        Me.TableLayoutPanel2.Controls.Add(Me.SubPipe_TUnit, 2, 10)
        Me.TableLayoutPanel2.Controls.Add(Me.SubPipe_OD, 1, 9)
        Me.TableLayoutPanel2.Controls.Add(Me.SubPipe_T, 1, 10)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 12
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.332964!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.332967!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.332967!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.332967!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.332969!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333338!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333338!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333338!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.335521!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333334!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333334!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.332967!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(289, 319)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'PipeOutDiameterStr
        '
        Me.PipeOutDiameterStr.AutoSize = True
        Me.PipeOutDiameterStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PipeOutDiameterStr.Location = New System.Drawing.Point(3, 0)
        Me.PipeOutDiameterStr.Name = "PipeOutDiameterStr"
        Me.PipeOutDiameterStr.Size = New System.Drawing.Size(114, 26)
        Me.PipeOutDiameterStr.TabIndex = 0
        Me.PipeOutDiameterStr.Text = "OD"
        '
        'PipeThicknessStr
        '
        Me.PipeThicknessStr.AutoSize = True
        Me.PipeThicknessStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PipeThicknessStr.Location = New System.Drawing.Point(3, 26)
        Me.PipeThicknessStr.Name = "PipeThicknessStr"
        Me.PipeThicknessStr.Size = New System.Drawing.Size(114, 26)
        Me.PipeThicknessStr.TabIndex = 1
        Me.PipeThicknessStr.Text = "Thickness"
        '
        'DisWithSPStr
        '
        Me.DisWithSPStr.AutoSize = True
        Me.DisWithSPStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DisWithSPStr.Location = New System.Drawing.Point(3, 52)
        Me.DisWithSPStr.Name = "DisWithSPStr"
        Me.DisWithSPStr.Size = New System.Drawing.Size(114, 26)
        Me.DisWithSPStr.TabIndex = 2
        Me.DisWithSPStr.Text = "Distance"
        '
        'RotationStr
        '
        Me.RotationStr.AutoSize = True
        Me.RotationStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RotationStr.Location = New System.Drawing.Point(3, 78)
        Me.RotationStr.Name = "RotationStr"
        Me.RotationStr.Size = New System.Drawing.Size(114, 26)
        Me.RotationStr.TabIndex = 3
        Me.RotationStr.Text = "Rotation"
        '
        'ODUnit
        '
        Me.ODUnit.AutoSize = True
        Me.ODUnit.Location = New System.Drawing.Point(232, 0)
        Me.ODUnit.Name = "ODUnit"
        Me.ODUnit.Size = New System.Drawing.Size(17, 12)
        Me.ODUnit.TabIndex = 4
        Me.ODUnit.Text = "mm"
        '
        'ThicknessUnit
        '
        Me.ThicknessUnit.AutoSize = True
        Me.ThicknessUnit.Location = New System.Drawing.Point(232, 26)
        Me.ThicknessUnit.Name = "ThicknessUnit"
        Me.ThicknessUnit.Size = New System.Drawing.Size(17, 12)
        Me.ThicknessUnit.TabIndex = 5
        Me.ThicknessUnit.Text = "mm"
        '
        'DistanceUnit
        '
        Me.DistanceUnit.AutoSize = True
        Me.DistanceUnit.Location = New System.Drawing.Point(232, 52)
        Me.DistanceUnit.Name = "DistanceUnit"
        Me.DistanceUnit.Size = New System.Drawing.Size(17, 12)
        Me.DistanceUnit.TabIndex = 6
        Me.DistanceUnit.Text = "mm"
        '
        'RotationUnit
        '
        Me.RotationUnit.AutoSize = True
        Me.RotationUnit.Location = New System.Drawing.Point(232, 78)
        Me.RotationUnit.Name = "RotationUnit"
        Me.RotationUnit.Size = New System.Drawing.Size(41, 12)
        Me.RotationUnit.TabIndex = 7
        Me.RotationUnit.Text = "Degree"
        '
        'OutDiameter
        '
        Me.OutDiameter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OutDiameter.FormattingEnabled = True
        Me.OutDiameter.Location = New System.Drawing.Point(123, 3)
        Me.OutDiameter.Name = "OutDiameter"
        Me.OutDiameter.Size = New System.Drawing.Size(103, 20)
        Me.OutDiameter.TabIndex = 8
        '
        'Thickness
        '
        Me.Thickness.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Thickness.FormattingEnabled = True
        Me.Thickness.Location = New System.Drawing.Point(123, 29)
        Me.Thickness.Name = "Thickness"
        Me.Thickness.Size = New System.Drawing.Size(103, 20)
        Me.Thickness.TabIndex = 9
        '
        'DisWithSP
        '
        Me.DisWithSP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DisWithSP.FormattingEnabled = True
        Me.DisWithSP.Location = New System.Drawing.Point(123, 55)
        Me.DisWithSP.Name = "DisWithSP"
        Me.DisWithSP.Size = New System.Drawing.Size(103, 20)
        Me.DisWithSP.TabIndex = 10
        '
        'Rotation
        '
        Me.Rotation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Rotation.FormattingEnabled = True
        Me.Rotation.Location = New System.Drawing.Point(123, 81)
        Me.Rotation.Name = "Rotation"
        Me.Rotation.Size = New System.Drawing.Size(103, 20)
        Me.Rotation.TabIndex = 11
        '
        'AngleStr
        '
        Me.AngleStr.AutoSize = True
        Me.AngleStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AngleStr.Location = New System.Drawing.Point(3, 104)
        Me.AngleStr.Name = "AngleStr"
        Me.AngleStr.Size = New System.Drawing.Size(114, 26)
        Me.AngleStr.TabIndex = 12
        Me.AngleStr.Text = "Angle"
        '
        'AngleUnit
        '
        Me.AngleUnit.AutoSize = True
        Me.AngleUnit.Location = New System.Drawing.Point(232, 104)
        Me.AngleUnit.Name = "AngleUnit"
        Me.AngleUnit.Size = New System.Drawing.Size(41, 12)
        Me.AngleUnit.TabIndex = 13
        Me.AngleUnit.Text = "Degree"
        '
        'NoteStr
        '
        Me.NoteStr.AutoSize = True
        Me.NoteStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NoteStr.Location = New System.Drawing.Point(3, 286)
        Me.NoteStr.Name = "NoteStr"
        Me.NoteStr.Size = New System.Drawing.Size(114, 33)
        Me.NoteStr.TabIndex = 14
        Me.NoteStr.Text = "Note"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(232, 286)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(0, 12)
        Me.Label4.TabIndex = 15
        '
        'Note
        '
        Me.Note.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Note.Location = New System.Drawing.Point(123, 289)
        Me.Note.Name = "Note"
        Me.Note.Size = New System.Drawing.Size(103, 21)
        Me.Note.TabIndex = 16
        '
        'Angle
        '
        Me.Angle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Angle.FormattingEnabled = True
        Me.Angle.Location = New System.Drawing.Point(123, 107)
        Me.Angle.Name = "Angle"
        Me.Angle.Size = New System.Drawing.Size(103, 20)
        Me.Angle.TabIndex = 17
        '
        'MainPipe_ODStr
        '
        Me.MainPipe_ODStr.AutoSize = True
        Me.MainPipe_ODStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPipe_ODStr.Location = New System.Drawing.Point(3, 182)
        Me.MainPipe_ODStr.Name = "MainPipe_ODStr"
        Me.MainPipe_ODStr.Size = New System.Drawing.Size(114, 26)
        Me.MainPipe_ODStr.TabIndex = 20
        Me.MainPipe_ODStr.Text = "MainPipe_OD"
        '
        'MainPipe_TStr
        '
        Me.MainPipe_TStr.AutoSize = True
        Me.MainPipe_TStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPipe_TStr.Location = New System.Drawing.Point(3, 208)
        Me.MainPipe_TStr.Name = "MainPipe_TStr"
        Me.MainPipe_TStr.Size = New System.Drawing.Size(114, 26)
        Me.MainPipe_TStr.TabIndex = 21
        Me.MainPipe_TStr.Text = "MainPipe_T"
        '
        'MainPipe_OD
        '
        Me.MainPipe_OD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPipe_OD.FormattingEnabled = True
        Me.MainPipe_OD.Location = New System.Drawing.Point(123, 185)
        Me.MainPipe_OD.Name = "MainPipe_OD"
        Me.MainPipe_OD.Size = New System.Drawing.Size(103, 20)
        Me.MainPipe_OD.TabIndex = 24
        '
        'MainPipe_T
        '
        Me.MainPipe_T.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPipe_T.FormattingEnabled = True
        Me.MainPipe_T.Location = New System.Drawing.Point(123, 211)
        Me.MainPipe_T.Name = "MainPipe_T"
        Me.MainPipe_T.Size = New System.Drawing.Size(103, 20)
        Me.MainPipe_T.TabIndex = 25
        '
        'MPODUnit
        '
        Me.MPODUnit.AutoSize = True
        Me.MPODUnit.Location = New System.Drawing.Point(232, 182)
        Me.MPODUnit.Name = "MPODUnit"
        Me.MPODUnit.Size = New System.Drawing.Size(17, 12)
        Me.MPODUnit.TabIndex = 28
        Me.MPODUnit.Text = "mm"
        '
        'MPTUnit
        '
        Me.MPTUnit.AutoSize = True
        Me.MPTUnit.Location = New System.Drawing.Point(232, 208)
        Me.MPTUnit.Name = "MPTUnit"
        Me.MPTUnit.Size = New System.Drawing.Size(17, 12)
        Me.MPTUnit.TabIndex = 29
        Me.MPTUnit.Text = "mm"
        '
        'Angle1Str
        '
        Me.Angle1Str.AutoSize = True
        Me.Angle1Str.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Angle1Str.Location = New System.Drawing.Point(3, 130)
        Me.Angle1Str.Name = "Angle1Str"
        Me.Angle1Str.Size = New System.Drawing.Size(114, 26)
        Me.Angle1Str.TabIndex = 30
        Me.Angle1Str.Text = "Angle1"
        '
        'Angle1Unit
        '
        Me.Angle1Unit.AutoSize = True
        Me.Angle1Unit.Location = New System.Drawing.Point(232, 130)
        Me.Angle1Unit.Name = "Angle1Unit"
        Me.Angle1Unit.Size = New System.Drawing.Size(41, 12)
        Me.Angle1Unit.TabIndex = 31
        Me.Angle1Unit.Text = "Degree"
        '
        'Angle2Str
        '
        Me.Angle2Str.AutoSize = True
        Me.Angle2Str.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Angle2Str.Location = New System.Drawing.Point(3, 156)
        Me.Angle2Str.Name = "Angle2Str"
        Me.Angle2Str.Size = New System.Drawing.Size(114, 26)
        Me.Angle2Str.TabIndex = 32
        Me.Angle2Str.Text = "Angle2"
        '
        'Angle2Unit
        '
        Me.Angle2Unit.AutoSize = True
        Me.Angle2Unit.Location = New System.Drawing.Point(232, 156)
        Me.Angle2Unit.Name = "Angle2Unit"
        Me.Angle2Unit.Size = New System.Drawing.Size(41, 12)
        Me.Angle2Unit.TabIndex = 33
        Me.Angle2Unit.Text = "Degree"
        '
        'Angle1
        '
        Me.Angle1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Angle1.FormattingEnabled = True
        Me.Angle1.Location = New System.Drawing.Point(123, 133)
        Me.Angle1.Name = "Angle1"
        Me.Angle1.Size = New System.Drawing.Size(103, 20)
        Me.Angle1.TabIndex = 34
        '
        'Angle2
        '
        Me.Angle2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Angle2.FormattingEnabled = True
        Me.Angle2.Location = New System.Drawing.Point(123, 159)
        Me.Angle2.Name = "Angle2"
        Me.Angle2.Size = New System.Drawing.Size(103, 20)
        Me.Angle2.TabIndex = 35
        '
        'SubPipe_ODStr
        '
        Me.SubPipe_ODStr.AutoSize = True
        Me.SubPipe_ODStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SubPipe_ODStr.Location = New System.Drawing.Point(3, 234)
        Me.SubPipe_ODStr.Name = "SubPipe_ODStr"
        Me.SubPipe_ODStr.Size = New System.Drawing.Size(114, 26)
        Me.SubPipe_ODStr.TabIndex = 36
        Me.SubPipe_ODStr.Text = "SubPipe_OD"
        '
        'SubPipe_TStr
        '
        Me.SubPipe_TStr.AutoSize = True
        Me.SubPipe_TStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SubPipe_TStr.Location = New System.Drawing.Point(3, 260)
        Me.SubPipe_TStr.Name = "SubPipe_TStr"
        Me.SubPipe_TStr.Size = New System.Drawing.Size(114, 26)
        Me.SubPipe_TStr.TabIndex = 37
        Me.SubPipe_TStr.Text = "SubPipe_T"
        '
        'SubPipe_ODUnit
        '
        Me.SubPipe_ODUnit.AutoSize = True
        Me.SubPipe_ODUnit.Location = New System.Drawing.Point(232, 234)
        Me.SubPipe_ODUnit.Name = "SubPipe_ODUnit"
        Me.SubPipe_ODUnit.Size = New System.Drawing.Size(17, 12)
        Me.SubPipe_ODUnit.TabIndex = 38
        Me.SubPipe_ODUnit.Text = "mm"
        '
        'SubPipe_TUnit
        '
        Me.SubPipe_TUnit.AutoSize = True
        Me.SubPipe_TUnit.Location = New System.Drawing.Point(232, 260)
        Me.SubPipe_TUnit.Name = "SubPipe_TUnit"
        Me.SubPipe_TUnit.Size = New System.Drawing.Size(17, 12)
        Me.SubPipe_TUnit.TabIndex = 39
        Me.SubPipe_TUnit.Text = "mm"
        '
        'SubPipe_OD
        '
        Me.SubPipe_OD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SubPipe_OD.FormattingEnabled = True
        Me.SubPipe_OD.Location = New System.Drawing.Point(123, 237)
        Me.SubPipe_OD.Name = "SubPipe_OD"
        Me.SubPipe_OD.Size = New System.Drawing.Size(103, 20)
        Me.SubPipe_OD.TabIndex = 40
        '
        'SubPipe_T
        '
        Me.SubPipe_T.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SubPipe_T.FormattingEnabled = True
        Me.SubPipe_T.Location = New System.Drawing.Point(123, 263)
        Me.SubPipe_T.Name = "SubPipe_T"
        Me.SubPipe_T.Size = New System.Drawing.Size(103, 20)
        Me.SubPipe_T.TabIndex = 41
        '
        'SketchBox
        '
        Me.SketchBox.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.SketchBox.Image = My.Resources.Resources.TrevetSketch
        Me.SketchBox.Location = New System.Drawing.Point(12, 12)
        Me.SketchBox.Name = "SketchBox"
        Me.SketchBox.Size = New System.Drawing.Size(645, 265)
        Me.SketchBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.SketchBox.TabIndex = 9
        Me.SketchBox.TabStop = False
        '
        'MyBevelPanel
        '
        Me.MyBevelPanel.Display8PDB = True
        Me.MyBevelPanel.DisplayDB = True
        Me.MyBevelPanel.DisplayFB = True
        Me.MyBevelPanel.Location = New System.Drawing.Point(314, 286)
        Me.MyBevelPanel.MaximumSize = New System.Drawing.Size(500, 450)
        Me.MyBevelPanel.MinimumSize = New System.Drawing.Size(300, 250)
        Me.MyBevelPanel.Name = "MyBevelPanel"
        Me.MyBevelPanel.Size = New System.Drawing.Size(343, 276)
        Me.MyBevelPanel.TabIndex = 10
        '
        'TrevetEdit
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(671, 627)
        Me.Controls.Add(Me.MyBevelPanel)
        Me.Controls.Add(Me.SketchBox)
        Me.Controls.Add(Me.BaseData)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TrevetEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "TrevetEdit"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.BaseData.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.SketchBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents MyBevelPanel As FreePIPE.BevelEdit
    Friend WithEvents SketchBox As System.Windows.Forms.PictureBox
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
    Friend WithEvents AngleStr As System.Windows.Forms.Label
    Friend WithEvents AngleUnit As System.Windows.Forms.Label
    Friend WithEvents NoteStr As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Note As System.Windows.Forms.TextBox
    Friend WithEvents Angle As System.Windows.Forms.ComboBox
    Friend WithEvents MainPipe_ODStr As System.Windows.Forms.Label
    Friend WithEvents MainPipe_TStr As System.Windows.Forms.Label
    Friend WithEvents MainPipe_OD As System.Windows.Forms.ComboBox
    Friend WithEvents MainPipe_T As System.Windows.Forms.ComboBox
    Friend WithEvents MPODUnit As System.Windows.Forms.Label
    Friend WithEvents MPTUnit As System.Windows.Forms.Label
    Friend WithEvents Angle1Str As System.Windows.Forms.Label
    Friend WithEvents Angle1Unit As System.Windows.Forms.Label
    Friend WithEvents Angle2Str As System.Windows.Forms.Label
    Friend WithEvents Angle2Unit As System.Windows.Forms.Label
    Friend WithEvents Angle1 As System.Windows.Forms.ComboBox
    Friend WithEvents Angle2 As System.Windows.Forms.ComboBox
    Friend WithEvents SubPipe_ODStr As System.Windows.Forms.Label
    Friend WithEvents SubPipe_TStr As System.Windows.Forms.Label
    Friend WithEvents SubPipe_ODUnit As System.Windows.Forms.Label
    Friend WithEvents SubPipe_TUnit As System.Windows.Forms.Label
    Friend WithEvents SubPipe_OD As System.Windows.Forms.ComboBox
    Friend WithEvents SubPipe_T As System.Windows.Forms.ComboBox
End Class
