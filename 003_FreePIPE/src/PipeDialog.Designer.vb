<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PipeDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.ForReverse = New System.Windows.Forms.Button()
        Me.Save = New System.Windows.Forms.Button()
        Me.Gcode = New System.Windows.Forms.Button()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.PipeShapesStr = New System.Windows.Forms.GroupBox()
        Me.PipeShapes = New System.Windows.Forms.ListBox()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.Add = New System.Windows.Forms.Button()
        Me.Modify = New System.Windows.Forms.Button()
        Me.Delete = New System.Windows.Forms.Button()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.ShowPlan = New System.Windows.Forms.RadioButton()
        Me.Show3d = New System.Windows.Forms.RadioButton()
        Me.ShowWithBevel = New System.Windows.Forms.CheckBox()
        Me.DrawBox = New vdControls.vdFramedControl()
        Me.PipeDataEdit = New FreePIPE.PipeDataPanel()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.PipeShapesStr.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.DrawBox)
        Me.SplitContainer1.Size = New System.Drawing.Size(889, 465)
        Me.SplitContainer1.SplitterDistance = 253
        Me.SplitContainer1.TabIndex = 3
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.TableLayoutPanel1)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.TableLayoutPanel4)
        Me.SplitContainer2.Size = New System.Drawing.Size(253, 465)
        Me.SplitContainer2.SplitterDistance = 253
        Me.SplitContainer2.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.PipeDataEdit, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(253, 253)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.Controls.Add(Me.ForReverse, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Save, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Gcode, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 216)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(247, 34)
        Me.TableLayoutPanel2.TabIndex = 2
        '
        'ForReverse
        '
        Me.ForReverse.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ForReverse.Location = New System.Drawing.Point(85, 3)
        Me.ForReverse.Name = "ForReverse"
        Me.ForReverse.Size = New System.Drawing.Size(76, 28)
        Me.ForReverse.TabIndex = 0
        Me.ForReverse.Text = "&Reverse"
        Me.ForReverse.UseVisualStyleBackColor = True
        '
        'Save
        '
        Me.Save.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Save.Location = New System.Drawing.Point(167, 3)
        Me.Save.Name = "Save"
        Me.Save.Size = New System.Drawing.Size(77, 28)
        Me.Save.TabIndex = 2
        Me.Save.Text = "&Save"
        Me.Save.UseVisualStyleBackColor = True
        '
        'Gcode
        '
        Me.Gcode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Gcode.Location = New System.Drawing.Point(3, 3)
        Me.Gcode.Name = "Gcode"
        Me.Gcode.Size = New System.Drawing.Size(76, 28)
        Me.Gcode.TabIndex = 3
        Me.Gcode.Text = "&Gcode"
        Me.Gcode.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 1
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.PipeShapesStr, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.TableLayoutPanel5, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.TableLayoutPanel6, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.ShowWithBevel, 0, 3)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 4
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(253, 208)
        Me.TableLayoutPanel4.TabIndex = 0
        '
        'PipeShapesStr
        '
        Me.PipeShapesStr.Controls.Add(Me.PipeShapes)
        Me.PipeShapesStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PipeShapesStr.Location = New System.Drawing.Point(3, 3)
        Me.PipeShapesStr.Name = "PipeShapesStr"
        Me.PipeShapesStr.Size = New System.Drawing.Size(247, 107)
        Me.PipeShapesStr.TabIndex = 0
        Me.PipeShapesStr.TabStop = False
        Me.PipeShapesStr.Text = "PipeShapes"
        '
        'PipeShapes
        '
        Me.PipeShapes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PipeShapes.FormattingEnabled = True
        Me.PipeShapes.ItemHeight = 12
        Me.PipeShapes.Location = New System.Drawing.Point(3, 17)
        Me.PipeShapes.Name = "PipeShapes"
        Me.PipeShapes.Size = New System.Drawing.Size(241, 76)
        Me.PipeShapes.TabIndex = 0
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 3
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel5.Controls.Add(Me.Add, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.Modify, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.Delete, 2, 0)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(3, 116)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(247, 34)
        Me.TableLayoutPanel5.TabIndex = 1
        '
        'Add
        '
        Me.Add.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Add.Location = New System.Drawing.Point(3, 3)
        Me.Add.Name = "Add"
        Me.Add.Size = New System.Drawing.Size(76, 28)
        Me.Add.TabIndex = 0
        Me.Add.Text = "&Add"
        Me.Add.UseVisualStyleBackColor = True
        '
        'Modify
        '
        Me.Modify.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Modify.Location = New System.Drawing.Point(85, 3)
        Me.Modify.Name = "Modify"
        Me.Modify.Size = New System.Drawing.Size(76, 28)
        Me.Modify.TabIndex = 1
        Me.Modify.Text = "&Modify"
        Me.Modify.UseVisualStyleBackColor = True
        '
        'Delete
        '
        Me.Delete.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Delete.Location = New System.Drawing.Point(167, 3)
        Me.Delete.Name = "Delete"
        Me.Delete.Size = New System.Drawing.Size(77, 28)
        Me.Delete.TabIndex = 2
        Me.Delete.Text = "&Delete"
        Me.Delete.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.ColumnCount = 2
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.ShowPlan, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.Show3d, 1, 0)
        Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(3, 156)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 1
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(247, 24)
        Me.TableLayoutPanel6.TabIndex = 2
        '
        'ShowPlan
        '
        Me.ShowPlan.AutoSize = True
        Me.ShowPlan.Location = New System.Drawing.Point(3, 3)
        Me.ShowPlan.Name = "ShowPlan"
        Me.ShowPlan.Size = New System.Drawing.Size(83, 16)
        Me.ShowPlan.TabIndex = 0
        Me.ShowPlan.Text = "显示展开图"
        Me.ShowPlan.UseVisualStyleBackColor = True
        '
        'Show3d
        '
        Me.Show3d.AutoSize = True
        Me.Show3d.Checked = True
        Me.Show3d.Location = New System.Drawing.Point(126, 3)
        Me.Show3d.Name = "Show3d"
        Me.Show3d.Size = New System.Drawing.Size(83, 16)
        Me.Show3d.TabIndex = 1
        Me.Show3d.TabStop = True
        Me.Show3d.Text = "显示三维图"
        Me.Show3d.UseVisualStyleBackColor = True
        '
        'ShowWithBevel
        '
        Me.ShowWithBevel.AutoSize = True
        Me.ShowWithBevel.Checked = True
        Me.ShowWithBevel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShowWithBevel.Location = New System.Drawing.Point(3, 186)
        Me.ShowWithBevel.Name = "ShowWithBevel"
        Me.ShowWithBevel.Size = New System.Drawing.Size(120, 16)
        Me.ShowWithBevel.TabIndex = 3
        Me.ShowWithBevel.Text = "显示带坡口的图形"
        Me.ShowWithBevel.UseVisualStyleBackColor = True
        '
        'DrawBox
        '
        Me.DrawBox.AccessibleRole = System.Windows.Forms.AccessibleRole.Pane
        Me.DrawBox.DisplayPolarCoord = False
        Me.DrawBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DrawBox.HistoryLines = CType(3, UInteger)
        Me.DrawBox.Location = New System.Drawing.Point(0, 0)
        Me.DrawBox.Name = "DrawBox"
        Me.DrawBox.PropertyGridWidth = CType(250, UInteger)
        Me.DrawBox.Size = New System.Drawing.Size(632, 465)
        Me.DrawBox.TabIndex = 0
        '
        'PipeDataEdit
        '
        Me.PipeDataEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PipeDataEdit.LengthEnable = False
        Me.PipeDataEdit.Location = New System.Drawing.Point(3, 3)
        Me.PipeDataEdit.Name = "PipeDataEdit"
        Me.PipeDataEdit.NowPipe = Nothing
        Me.PipeDataEdit.PipeNameEnable = True
        Me.PipeDataEdit.PipeNameString = "Pipe"
        Me.PipeDataEdit.PipeODLock = True
        Me.PipeDataEdit.PipeTLock = True
        Me.PipeDataEdit.ShowGrade = False
        Me.PipeDataEdit.ShowLength = False
        Me.PipeDataEdit.ShowQty = True
        Me.PipeDataEdit.Size = New System.Drawing.Size(247, 207)
        Me.PipeDataEdit.TabIndex = 3
        '
        'PipeDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(889, 465)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "PipeDialog"
        Me.Text = "PipeDialog"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.PipeShapesStr.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ForReverse As System.Windows.Forms.Button
    Friend WithEvents Save As System.Windows.Forms.Button
    Friend WithEvents Gcode As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PipeShapesStr As System.Windows.Forms.GroupBox
    Friend WithEvents PipeShapes As System.Windows.Forms.ListBox
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Add As System.Windows.Forms.Button
    Friend WithEvents Modify As System.Windows.Forms.Button
    Friend WithEvents Delete As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ShowPlan As System.Windows.Forms.RadioButton
    Friend WithEvents Show3d As System.Windows.Forms.RadioButton
    Friend WithEvents DrawBox As vdControls.vdFramedControl
    Friend WithEvents ShowWithBevel As System.Windows.Forms.CheckBox
    Friend WithEvents PipeDataEdit As FreePIPE.PipeDataPanel

End Class
