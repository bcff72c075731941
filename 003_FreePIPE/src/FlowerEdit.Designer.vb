<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FlowerEdit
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
        Me.NoteStr = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Note = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PathBox = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.PathStr = New System.Windows.Forms.Label()
        Me.FileName = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.GetPath = New System.Windows.Forms.Button()
        Me.UpdateDraw = New System.Windows.Forms.Button()
        Me.TabControlBox = New System.Windows.Forms.TabControl()
        Me.SketchTable = New System.Windows.Forms.TabPage()
        Me.SketchBox = New System.Windows.Forms.PictureBox()
        Me.DrawingTable = New System.Windows.Forms.TabPage()
        Me.DrawBox = New vdControls.vdFramedControl()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.BaseData.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.PathBox.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.TabControlBox.SuspendLayout()
        Me.SketchTable.SuspendLayout()
        CType(Me.SketchBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DrawingTable.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(464, 383)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(210, 38)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(99, 32)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "确定"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel_Button.Location = New System.Drawing.Point(108, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(99, 32)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "取消"
        '
        'BaseData
        '
        Me.BaseData.Controls.Add(Me.TableLayoutPanel2)
        Me.BaseData.Location = New System.Drawing.Point(371, 11)
        Me.BaseData.Name = "BaseData"
        Me.BaseData.Size = New System.Drawing.Size(303, 157)
        Me.BaseData.TabIndex = 5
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
        Me.TableLayoutPanel2.Controls.Add(Me.NoteStr, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 2, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Note, 1, 4)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 5
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.00001!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.00001!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(297, 137)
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
        Me.ODUnit.Location = New System.Drawing.Point(240, 0)
        Me.ODUnit.Name = "ODUnit"
        Me.ODUnit.Size = New System.Drawing.Size(17, 12)
        Me.ODUnit.TabIndex = 4
        Me.ODUnit.Text = "mm"
        '
        'ThicknessUnit
        '
        Me.ThicknessUnit.AutoSize = True
        Me.ThicknessUnit.Location = New System.Drawing.Point(240, 27)
        Me.ThicknessUnit.Name = "ThicknessUnit"
        Me.ThicknessUnit.Size = New System.Drawing.Size(17, 12)
        Me.ThicknessUnit.TabIndex = 5
        Me.ThicknessUnit.Text = "mm"
        '
        'DistanceUnit
        '
        Me.DistanceUnit.AutoSize = True
        Me.DistanceUnit.Location = New System.Drawing.Point(240, 54)
        Me.DistanceUnit.Name = "DistanceUnit"
        Me.DistanceUnit.Size = New System.Drawing.Size(17, 12)
        Me.DistanceUnit.TabIndex = 6
        Me.DistanceUnit.Text = "mm"
        '
        'RotationUnit
        '
        Me.RotationUnit.AutoSize = True
        Me.RotationUnit.Location = New System.Drawing.Point(240, 81)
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
        Me.OutDiameter.Size = New System.Drawing.Size(131, 20)
        Me.OutDiameter.TabIndex = 8
        '
        'Thickness
        '
        Me.Thickness.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Thickness.FormattingEnabled = True
        Me.Thickness.Location = New System.Drawing.Point(103, 30)
        Me.Thickness.Name = "Thickness"
        Me.Thickness.Size = New System.Drawing.Size(131, 20)
        Me.Thickness.TabIndex = 9
        '
        'DisWithSP
        '
        Me.DisWithSP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DisWithSP.FormattingEnabled = True
        Me.DisWithSP.Location = New System.Drawing.Point(103, 57)
        Me.DisWithSP.Name = "DisWithSP"
        Me.DisWithSP.Size = New System.Drawing.Size(131, 20)
        Me.DisWithSP.TabIndex = 10
        '
        'Rotation
        '
        Me.Rotation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Rotation.FormattingEnabled = True
        Me.Rotation.Location = New System.Drawing.Point(103, 84)
        Me.Rotation.Name = "Rotation"
        Me.Rotation.Size = New System.Drawing.Size(131, 20)
        Me.Rotation.TabIndex = 11
        '
        'NoteStr
        '
        Me.NoteStr.AutoSize = True
        Me.NoteStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NoteStr.Location = New System.Drawing.Point(3, 108)
        Me.NoteStr.Name = "NoteStr"
        Me.NoteStr.Size = New System.Drawing.Size(94, 29)
        Me.NoteStr.TabIndex = 14
        Me.NoteStr.Text = "Note"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(240, 108)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(0, 12)
        Me.Label4.TabIndex = 15
        '
        'Note
        '
        Me.Note.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Note.Location = New System.Drawing.Point(103, 111)
        Me.Note.Name = "Note"
        Me.Note.Size = New System.Drawing.Size(131, 21)
        Me.Note.TabIndex = 16
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(200, 100)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(200, 100)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 100)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "OD"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Location = New System.Drawing.Point(3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 1)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Thickness"
        '
        'PathBox
        '
        Me.PathBox.Controls.Add(Me.TableLayoutPanel4)
        Me.PathBox.Location = New System.Drawing.Point(371, 174)
        Me.PathBox.Name = "PathBox"
        Me.PathBox.Size = New System.Drawing.Size(303, 121)
        Me.PathBox.TabIndex = 6
        Me.PathBox.TabStop = False
        Me.PathBox.Text = "Path"
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 1
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.PathStr, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.FileName, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.TableLayoutPanel5, 0, 2)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 3
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(297, 101)
        Me.TableLayoutPanel4.TabIndex = 0
        '
        'PathStr
        '
        Me.PathStr.AutoSize = True
        Me.PathStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PathStr.Location = New System.Drawing.Point(3, 0)
        Me.PathStr.Name = "PathStr"
        Me.PathStr.Size = New System.Drawing.Size(291, 30)
        Me.PathStr.TabIndex = 0
        Me.PathStr.Text = "Please Seletct Path:"
        Me.PathStr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FileName
        '
        Me.FileName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FileName.Location = New System.Drawing.Point(3, 33)
        Me.FileName.Name = "FileName"
        Me.FileName.ReadOnly = True
        Me.FileName.Size = New System.Drawing.Size(291, 21)
        Me.FileName.TabIndex = 1
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 3
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel5.Controls.Add(Me.GetPath, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.UpdateDraw, 2, 0)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(3, 63)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(291, 35)
        Me.TableLayoutPanel5.TabIndex = 2
        '
        'GetPath
        '
        Me.GetPath.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetPath.Location = New System.Drawing.Point(3, 3)
        Me.GetPath.Name = "GetPath"
        Me.GetPath.Size = New System.Drawing.Size(91, 29)
        Me.GetPath.TabIndex = 0
        Me.GetPath.Text = "..."
        Me.GetPath.UseVisualStyleBackColor = True
        '
        'UpdateDraw
        '
        Me.UpdateDraw.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UpdateDraw.Location = New System.Drawing.Point(197, 3)
        Me.UpdateDraw.Name = "UpdateDraw"
        Me.UpdateDraw.Size = New System.Drawing.Size(91, 29)
        Me.UpdateDraw.TabIndex = 1
        Me.UpdateDraw.Text = "Update"
        Me.UpdateDraw.UseVisualStyleBackColor = True
        '
        'TabControlBox
        '
        Me.TabControlBox.Controls.Add(Me.SketchTable)
        Me.TabControlBox.Controls.Add(Me.DrawingTable)
        Me.TabControlBox.Location = New System.Drawing.Point(12, 11)
        Me.TabControlBox.Name = "TabControlBox"
        Me.TabControlBox.SelectedIndex = 0
        Me.TabControlBox.Size = New System.Drawing.Size(353, 414)
        Me.TabControlBox.TabIndex = 7
        '
        'SketchTable
        '
        Me.SketchTable.Controls.Add(Me.SketchBox)
        Me.SketchTable.Location = New System.Drawing.Point(4, 22)
        Me.SketchTable.Name = "SketchTable"
        Me.SketchTable.Padding = New System.Windows.Forms.Padding(3)
        Me.SketchTable.Size = New System.Drawing.Size(345, 388)
        Me.SketchTable.TabIndex = 0
        Me.SketchTable.Text = "Sketch"
        Me.SketchTable.UseVisualStyleBackColor = True
        '
        'SketchBox
        '
        Me.SketchBox.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.SketchBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SketchBox.Image = My.Resources.Resources.FlowerSketch
        Me.SketchBox.Location = New System.Drawing.Point(3, 3)
        Me.SketchBox.Name = "SketchBox"
        Me.SketchBox.Size = New System.Drawing.Size(339, 382)
        Me.SketchBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.SketchBox.TabIndex = 3
        Me.SketchBox.TabStop = False
        '
        'DrawingTable
        '
        Me.DrawingTable.Controls.Add(Me.DrawBox)
        Me.DrawingTable.Location = New System.Drawing.Point(4, 22)
        Me.DrawingTable.Name = "DrawingTable"
        Me.DrawingTable.Padding = New System.Windows.Forms.Padding(3)
        Me.DrawingTable.Size = New System.Drawing.Size(345, 388)
        Me.DrawingTable.TabIndex = 1
        Me.DrawingTable.Text = "Drawing"
        Me.DrawingTable.UseVisualStyleBackColor = True
        '
        'DrawBox
        '
        Me.DrawBox.AccessibleRole = System.Windows.Forms.AccessibleRole.Pane
        Me.DrawBox.DisplayPolarCoord = False
        Me.DrawBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DrawBox.HistoryLines = CType(3, UInteger)
        Me.DrawBox.Location = New System.Drawing.Point(3, 3)
        Me.DrawBox.Name = "DrawBox"
        Me.DrawBox.PropertyGridWidth = CType(250, UInteger)
        Me.DrawBox.Size = New System.Drawing.Size(339, 382)
        Me.DrawBox.TabIndex = 0
        '
        'FlowerEdit
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(686, 432)
        Me.Controls.Add(Me.TabControlBox)
        Me.Controls.Add(Me.PathBox)
        Me.Controls.Add(Me.BaseData)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FlowerEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FlowerEdit"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.BaseData.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.PathBox.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TabControlBox.ResumeLayout(False)
        Me.SketchTable.ResumeLayout(False)
        CType(Me.SketchBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DrawingTable.ResumeLayout(False)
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
    Friend WithEvents NoteStr As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Note As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PathBox As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PathStr As System.Windows.Forms.Label
    Friend WithEvents FileName As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GetPath As System.Windows.Forms.Button
    Friend WithEvents UpdateDraw As System.Windows.Forms.Button
    Friend WithEvents TabControlBox As System.Windows.Forms.TabControl
    Friend WithEvents SketchTable As System.Windows.Forms.TabPage
    Friend WithEvents SketchBox As System.Windows.Forms.PictureBox
    Friend WithEvents DrawingTable As System.Windows.Forms.TabPage
    Friend WithEvents DrawBox As vdControls.vdFramedControl
End Class
