<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SitEdit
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
        Me.OffsetStr = New System.Windows.Forms.Label
        Me.CutTypeStr = New System.Windows.Forms.Label
        Me.MainPipe_ODStr = New System.Windows.Forms.Label
        Me.MainPipe_TStr = New System.Windows.Forms.Label
        Me.Offset = New System.Windows.Forms.ComboBox
        Me.CutType = New System.Windows.Forms.ComboBox
        Me.MainPipe_OD = New System.Windows.Forms.ComboBox
        Me.MainPipe_T = New System.Windows.Forms.ComboBox
        Me.OffsetUnit = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.MPODUnit = New System.Windows.Forms.Label
        Me.MPTUnit = New System.Windows.Forms.Label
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(386, 557)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(259, 37)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(123, 31)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "确定"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel_Button.Location = New System.Drawing.Point(132, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(124, 31)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "取消"
        '
        'BaseData
        '
        Me.BaseData.Controls.Add(Me.TableLayoutPanel2)
        Me.BaseData.Location = New System.Drawing.Point(10, 285)
        Me.BaseData.Name = "BaseData"
        Me.BaseData.Size = New System.Drawing.Size(295, 266)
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
        Me.TableLayoutPanel2.Controls.Add(Me.AngleStr, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.AngleUnit, 2, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.NoteStr, 0, 9)
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 2, 9)
        Me.TableLayoutPanel2.Controls.Add(Me.Note, 1, 9)
        Me.TableLayoutPanel2.Controls.Add(Me.Angle, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.OffsetStr, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.CutTypeStr, 0, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.MainPipe_ODStr, 0, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.MainPipe_TStr, 0, 8)
        Me.TableLayoutPanel2.Controls.Add(Me.Offset, 1, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.CutType, 1, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.MainPipe_OD, 1, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.MainPipe_T, 1, 8)
        Me.TableLayoutPanel2.Controls.Add(Me.OffsetUnit, 2, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Label7, 2, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.MPODUnit, 2, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.MPTUnit, 2, 8)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 10
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.999552!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.999555!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.999555!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.999555!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.999557!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.00005!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.00262!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.999555!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(289, 246)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'PipeOutDiameterStr
        '
        Me.PipeOutDiameterStr.AutoSize = True
        Me.PipeOutDiameterStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PipeOutDiameterStr.Location = New System.Drawing.Point(3, 0)
        Me.PipeOutDiameterStr.Name = "PipeOutDiameterStr"
        Me.PipeOutDiameterStr.Size = New System.Drawing.Size(94, 24)
        Me.PipeOutDiameterStr.TabIndex = 0
        Me.PipeOutDiameterStr.Text = "OD"
        '
        'PipeThicknessStr
        '
        Me.PipeThicknessStr.AutoSize = True
        Me.PipeThicknessStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PipeThicknessStr.Location = New System.Drawing.Point(3, 24)
        Me.PipeThicknessStr.Name = "PipeThicknessStr"
        Me.PipeThicknessStr.Size = New System.Drawing.Size(94, 24)
        Me.PipeThicknessStr.TabIndex = 1
        Me.PipeThicknessStr.Text = "Thickness"
        '
        'DisWithSPStr
        '
        Me.DisWithSPStr.AutoSize = True
        Me.DisWithSPStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DisWithSPStr.Location = New System.Drawing.Point(3, 48)
        Me.DisWithSPStr.Name = "DisWithSPStr"
        Me.DisWithSPStr.Size = New System.Drawing.Size(94, 24)
        Me.DisWithSPStr.TabIndex = 2
        Me.DisWithSPStr.Text = "Distance"
        '
        'RotationStr
        '
        Me.RotationStr.AutoSize = True
        Me.RotationStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RotationStr.Location = New System.Drawing.Point(3, 72)
        Me.RotationStr.Name = "RotationStr"
        Me.RotationStr.Size = New System.Drawing.Size(94, 24)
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
        Me.ThicknessUnit.Location = New System.Drawing.Point(232, 24)
        Me.ThicknessUnit.Name = "ThicknessUnit"
        Me.ThicknessUnit.Size = New System.Drawing.Size(17, 12)
        Me.ThicknessUnit.TabIndex = 5
        Me.ThicknessUnit.Text = "mm"
        '
        'DistanceUnit
        '
        Me.DistanceUnit.AutoSize = True
        Me.DistanceUnit.Location = New System.Drawing.Point(232, 48)
        Me.DistanceUnit.Name = "DistanceUnit"
        Me.DistanceUnit.Size = New System.Drawing.Size(17, 12)
        Me.DistanceUnit.TabIndex = 6
        Me.DistanceUnit.Text = "mm"
        '
        'RotationUnit
        '
        Me.RotationUnit.AutoSize = True
        Me.RotationUnit.Location = New System.Drawing.Point(232, 72)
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
        Me.OutDiameter.Size = New System.Drawing.Size(123, 20)
        Me.OutDiameter.TabIndex = 8
        '
        'Thickness
        '
        Me.Thickness.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Thickness.FormattingEnabled = True
        Me.Thickness.Location = New System.Drawing.Point(103, 27)
        Me.Thickness.Name = "Thickness"
        Me.Thickness.Size = New System.Drawing.Size(123, 20)
        Me.Thickness.TabIndex = 9
        '
        'DisWithSP
        '
        Me.DisWithSP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DisWithSP.FormattingEnabled = True
        Me.DisWithSP.Location = New System.Drawing.Point(103, 51)
        Me.DisWithSP.Name = "DisWithSP"
        Me.DisWithSP.Size = New System.Drawing.Size(123, 20)
        Me.DisWithSP.TabIndex = 10
        '
        'Rotation
        '
        Me.Rotation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Rotation.FormattingEnabled = True
        Me.Rotation.Location = New System.Drawing.Point(103, 75)
        Me.Rotation.Name = "Rotation"
        Me.Rotation.Size = New System.Drawing.Size(123, 20)
        Me.Rotation.TabIndex = 11
        '
        'AngleStr
        '
        Me.AngleStr.AutoSize = True
        Me.AngleStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AngleStr.Location = New System.Drawing.Point(3, 96)
        Me.AngleStr.Name = "AngleStr"
        Me.AngleStr.Size = New System.Drawing.Size(94, 24)
        Me.AngleStr.TabIndex = 12
        Me.AngleStr.Text = "Angle"
        '
        'AngleUnit
        '
        Me.AngleUnit.AutoSize = True
        Me.AngleUnit.Location = New System.Drawing.Point(232, 96)
        Me.AngleUnit.Name = "AngleUnit"
        Me.AngleUnit.Size = New System.Drawing.Size(41, 12)
        Me.AngleUnit.TabIndex = 13
        Me.AngleUnit.Text = "Degree"
        '
        'NoteStr
        '
        Me.NoteStr.AutoSize = True
        Me.NoteStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NoteStr.Location = New System.Drawing.Point(3, 216)
        Me.NoteStr.Name = "NoteStr"
        Me.NoteStr.Size = New System.Drawing.Size(94, 30)
        Me.NoteStr.TabIndex = 14
        Me.NoteStr.Text = "Note"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(232, 216)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(0, 12)
        Me.Label4.TabIndex = 15
        '
        'Note
        '
        Me.Note.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Note.Location = New System.Drawing.Point(103, 219)
        Me.Note.Name = "Note"
        Me.Note.Size = New System.Drawing.Size(123, 21)
        Me.Note.TabIndex = 16
        '
        'Angle
        '
        Me.Angle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Angle.FormattingEnabled = True
        Me.Angle.Location = New System.Drawing.Point(103, 99)
        Me.Angle.Name = "Angle"
        Me.Angle.Size = New System.Drawing.Size(123, 20)
        Me.Angle.TabIndex = 17
        '
        'OffsetStr
        '
        Me.OffsetStr.AutoSize = True
        Me.OffsetStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OffsetStr.Location = New System.Drawing.Point(3, 120)
        Me.OffsetStr.Name = "OffsetStr"
        Me.OffsetStr.Size = New System.Drawing.Size(94, 24)
        Me.OffsetStr.TabIndex = 18
        Me.OffsetStr.Text = "Offset"
        '
        'CutTypeStr
        '
        Me.CutTypeStr.AutoSize = True
        Me.CutTypeStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CutTypeStr.Location = New System.Drawing.Point(3, 144)
        Me.CutTypeStr.Name = "CutTypeStr"
        Me.CutTypeStr.Size = New System.Drawing.Size(94, 24)
        Me.CutTypeStr.TabIndex = 19
        Me.CutTypeStr.Text = "CutType"
        '
        'MainPipe_ODStr
        '
        Me.MainPipe_ODStr.AutoSize = True
        Me.MainPipe_ODStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPipe_ODStr.Location = New System.Drawing.Point(3, 168)
        Me.MainPipe_ODStr.Name = "MainPipe_ODStr"
        Me.MainPipe_ODStr.Size = New System.Drawing.Size(94, 24)
        Me.MainPipe_ODStr.TabIndex = 20
        Me.MainPipe_ODStr.Text = "MainPipe_OD"
        '
        'MainPipe_TStr
        '
        Me.MainPipe_TStr.AutoSize = True
        Me.MainPipe_TStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPipe_TStr.Location = New System.Drawing.Point(3, 192)
        Me.MainPipe_TStr.Name = "MainPipe_TStr"
        Me.MainPipe_TStr.Size = New System.Drawing.Size(94, 24)
        Me.MainPipe_TStr.TabIndex = 21
        Me.MainPipe_TStr.Text = "MainPipe_T"
        '
        'Offset
        '
        Me.Offset.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Offset.FormattingEnabled = True
        Me.Offset.Location = New System.Drawing.Point(103, 123)
        Me.Offset.Name = "Offset"
        Me.Offset.Size = New System.Drawing.Size(123, 20)
        Me.Offset.TabIndex = 22
        '
        'CutType
        '
        Me.CutType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CutType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CutType.DropDownWidth = 350
        Me.CutType.FormattingEnabled = True
        Me.CutType.Location = New System.Drawing.Point(103, 147)
        Me.CutType.Name = "CutType"
        Me.CutType.Size = New System.Drawing.Size(123, 20)
        Me.CutType.TabIndex = 23
        '
        'MainPipe_OD
        '
        Me.MainPipe_OD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPipe_OD.FormattingEnabled = True
        Me.MainPipe_OD.Location = New System.Drawing.Point(103, 171)
        Me.MainPipe_OD.Name = "MainPipe_OD"
        Me.MainPipe_OD.Size = New System.Drawing.Size(123, 20)
        Me.MainPipe_OD.TabIndex = 24
        '
        'MainPipe_T
        '
        Me.MainPipe_T.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPipe_T.FormattingEnabled = True
        Me.MainPipe_T.Location = New System.Drawing.Point(103, 195)
        Me.MainPipe_T.Name = "MainPipe_T"
        Me.MainPipe_T.Size = New System.Drawing.Size(123, 20)
        Me.MainPipe_T.TabIndex = 25
        '
        'OffsetUnit
        '
        Me.OffsetUnit.AutoSize = True
        Me.OffsetUnit.Location = New System.Drawing.Point(232, 120)
        Me.OffsetUnit.Name = "OffsetUnit"
        Me.OffsetUnit.Size = New System.Drawing.Size(17, 12)
        Me.OffsetUnit.TabIndex = 26
        Me.OffsetUnit.Text = "mm"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(232, 144)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(0, 12)
        Me.Label7.TabIndex = 27
        '
        'MPODUnit
        '
        Me.MPODUnit.AutoSize = True
        Me.MPODUnit.Location = New System.Drawing.Point(232, 168)
        Me.MPODUnit.Name = "MPODUnit"
        Me.MPODUnit.Size = New System.Drawing.Size(17, 12)
        Me.MPODUnit.TabIndex = 28
        Me.MPODUnit.Text = "mm"
        '
        'MPTUnit
        '
        Me.MPTUnit.AutoSize = True
        Me.MPTUnit.Location = New System.Drawing.Point(232, 192)
        Me.MPTUnit.Name = "MPTUnit"
        Me.MPTUnit.Size = New System.Drawing.Size(17, 12)
        Me.MPTUnit.TabIndex = 29
        Me.MPTUnit.Text = "mm"
        '
        'SketchBox
        '
        Me.SketchBox.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.SketchBox.Image = My.Resources.Resources.SitSketch1
        Me.SketchBox.Location = New System.Drawing.Point(9, 12)
        Me.SketchBox.Name = "SketchBox"
        Me.SketchBox.Size = New System.Drawing.Size(645, 265)
        Me.SketchBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.SketchBox.TabIndex = 6
        Me.SketchBox.TabStop = False
        '
        'MyBevelPanel
        '
        Me.MyBevelPanel.Display8PDB = True
        Me.MyBevelPanel.DisplayDB = True
        Me.MyBevelPanel.DisplayFB = True
        Me.MyBevelPanel.Location = New System.Drawing.Point(311, 286)
        Me.MyBevelPanel.MaximumSize = New System.Drawing.Size(500, 450)
        Me.MyBevelPanel.MinimumSize = New System.Drawing.Size(300, 250)
        Me.MyBevelPanel.Name = "MyBevelPanel"
        Me.MyBevelPanel.Size = New System.Drawing.Size(343, 265)
        Me.MyBevelPanel.TabIndex = 7
        '
        'SitEdit
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(657, 598)
        Me.Controls.Add(Me.MyBevelPanel)
        Me.Controls.Add(Me.SketchBox)
        Me.Controls.Add(Me.BaseData)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SitEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SitEdit"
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
    Friend WithEvents SketchBox As System.Windows.Forms.PictureBox
    Friend WithEvents OffsetStr As System.Windows.Forms.Label
    Friend WithEvents CutTypeStr As System.Windows.Forms.Label
    Friend WithEvents MainPipe_ODStr As System.Windows.Forms.Label
    Friend WithEvents MainPipe_TStr As System.Windows.Forms.Label
    Friend WithEvents Offset As System.Windows.Forms.ComboBox
    Friend WithEvents CutType As System.Windows.Forms.ComboBox
    Friend WithEvents MainPipe_OD As System.Windows.Forms.ComboBox
    Friend WithEvents MainPipe_T As System.Windows.Forms.ComboBox
    Friend WithEvents OffsetUnit As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents MPODUnit As System.Windows.Forms.Label
    Friend WithEvents MPTUnit As System.Windows.Forms.Label
    Friend WithEvents MyBevelPanel As FreePIPE.BevelEdit
End Class
