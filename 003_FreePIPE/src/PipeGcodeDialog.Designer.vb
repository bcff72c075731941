<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PipeGcodeDialog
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
    '可以使用 Windows 窗体设计器修改此过程。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PipeGcodeDialog))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.CutSettingBox = New System.Windows.Forms.CheckedListBox()
        Me.ShapesBox = New System.Windows.Forms.GroupBox()
        Me.ShapeList = New System.Windows.Forms.CheckedListBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.ReadPipe = New System.Windows.Forms.Button()
        Me.SaveGcode = New System.Windows.Forms.Button()
        Me.ShowGcode = New System.Windows.Forms.Button()
        Me.LeadInAndOutEdit = New FreePIPE.LeadInAndOutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.KerfWidthStr = New System.Windows.Forms.Label()
        Me.KerfWidth = New System.Windows.Forms.ComboBox()
        Me.OffsetDisUnit = New System.Windows.Forms.Label()
        Me.GcodeTypeBox = New System.Windows.Forms.GroupBox()
        Me.GcodeTypeList = New System.Windows.Forms.ListBox()
        Me.DrawBox = New vdControls.vdFramedControl()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ShapesBox.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.GcodeTypeBox.SuspendLayout()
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
        Me.SplitContainer1.Size = New System.Drawing.Size(857, 558)
        Me.SplitContainer1.SplitterDistance = 252
        Me.SplitContainer1.TabIndex = 0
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
        Me.SplitContainer2.Panel2.Controls.Add(Me.GcodeTypeBox)
        Me.SplitContainer2.Size = New System.Drawing.Size(252, 558)
        Me.SplitContainer2.SplitterDistance = 439
        Me.SplitContainer2.TabIndex = 1
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.CutSettingBox, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.ShapesBox, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.LeadInAndOutEdit, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 180.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(252, 439)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'CutSettingBox
        '
        Me.CutSettingBox.CheckOnClick = True
        Me.CutSettingBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CutSettingBox.FormattingEnabled = True
        Me.CutSettingBox.Items.AddRange(New Object() {"返回原点", "模拟切割", "输出报表"})
        Me.CutSettingBox.Location = New System.Drawing.Point(3, 382)
        Me.CutSettingBox.Name = "CutSettingBox"
        Me.CutSettingBox.Size = New System.Drawing.Size(246, 52)
        Me.CutSettingBox.TabIndex = 3
        '
        'ShapesBox
        '
        Me.ShapesBox.Controls.Add(Me.ShapeList)
        Me.ShapesBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShapesBox.Location = New System.Drawing.Point(3, 3)
        Me.ShapesBox.Name = "ShapesBox"
        Me.ShapesBox.Size = New System.Drawing.Size(246, 123)
        Me.ShapesBox.TabIndex = 0
        Me.ShapesBox.TabStop = False
        Me.ShapesBox.Text = "Shapes"
        '
        'ShapeList
        '
        Me.ShapeList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShapeList.FormattingEnabled = True
        Me.ShapeList.Location = New System.Drawing.Point(3, 17)
        Me.ShapeList.Name = "ShapeList"
        Me.ShapeList.Size = New System.Drawing.Size(240, 100)
        Me.ShapeList.TabIndex = 1
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.Controls.Add(Me.ReadPipe, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.SaveGcode, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.ShowGcode, 2, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 132)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(246, 34)
        Me.TableLayoutPanel2.TabIndex = 1
        '
        'ReadPipe
        '
        Me.ReadPipe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReadPipe.Location = New System.Drawing.Point(3, 3)
        Me.ReadPipe.Name = "ReadPipe"
        Me.ReadPipe.Size = New System.Drawing.Size(76, 28)
        Me.ReadPipe.TabIndex = 0
        Me.ReadPipe.Text = "ReadPipe"
        Me.ReadPipe.UseVisualStyleBackColor = True
        '
        'SaveGcode
        '
        Me.SaveGcode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SaveGcode.Location = New System.Drawing.Point(85, 3)
        Me.SaveGcode.Name = "SaveGcode"
        Me.SaveGcode.Size = New System.Drawing.Size(76, 28)
        Me.SaveGcode.TabIndex = 1
        Me.SaveGcode.Text = "SaveGcode"
        Me.SaveGcode.UseVisualStyleBackColor = True
        '
        'ShowGcode
        '
        Me.ShowGcode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShowGcode.Location = New System.Drawing.Point(167, 3)
        Me.ShowGcode.Name = "ShowGcode"
        Me.ShowGcode.Size = New System.Drawing.Size(76, 28)
        Me.ShowGcode.TabIndex = 2
        Me.ShowGcode.Text = "ShowGcode"
        Me.ShowGcode.UseVisualStyleBackColor = True
        '
        'LeadInAndOutEdit
        '
        Me.LeadInAndOutEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LeadInAndOutEdit.HaveLeadIn = True
        Me.LeadInAndOutEdit.HaveLeadOut = True
        Me.LeadInAndOutEdit.LeadInLength = 8.0R
        Me.LeadInAndOutEdit.LeadInON = True
        Me.LeadInAndOutEdit.LeadOutLength = 8.0R
        Me.LeadInAndOutEdit.LeadOutON = True
        Me.LeadInAndOutEdit.LenList = CType(resources.GetObject("LeadInAndOutEdit.LenList"), System.Collections.ArrayList)
        Me.LeadInAndOutEdit.Location = New System.Drawing.Point(3, 202)
        Me.LeadInAndOutEdit.MaximumSize = New System.Drawing.Size(1000, 300)
        Me.LeadInAndOutEdit.MinimumSize = New System.Drawing.Size(180, 175)
        Me.LeadInAndOutEdit.Name = "LeadInAndOutEdit"
        Me.LeadInAndOutEdit.Size = New System.Drawing.Size(246, 175)
        Me.LeadInAndOutEdit.TabIndex = 2
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.KerfWidthStr, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.KerfWidth, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.OffsetDisUnit, 2, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 172)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(246, 24)
        Me.TableLayoutPanel3.TabIndex = 4
        '
        'KerfWidthStr
        '
        Me.KerfWidthStr.AutoSize = True
        Me.KerfWidthStr.Location = New System.Drawing.Point(3, 0)
        Me.KerfWidthStr.Name = "KerfWidthStr"
        Me.KerfWidthStr.Size = New System.Drawing.Size(65, 12)
        Me.KerfWidthStr.TabIndex = 0
        Me.KerfWidthStr.Text = "Kerf Width"
        '
        'KerfWidth
        '
        Me.KerfWidth.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KerfWidth.FormattingEnabled = True
        Me.KerfWidth.Location = New System.Drawing.Point(103, 3)
        Me.KerfWidth.Name = "KerfWidth"
        Me.KerfWidth.Size = New System.Drawing.Size(110, 20)
        Me.KerfWidth.TabIndex = 1
        '
        'OffsetDisUnit
        '
        Me.OffsetDisUnit.AutoSize = True
        Me.OffsetDisUnit.Location = New System.Drawing.Point(219, 0)
        Me.OffsetDisUnit.Name = "OffsetDisUnit"
        Me.OffsetDisUnit.Size = New System.Drawing.Size(17, 12)
        Me.OffsetDisUnit.TabIndex = 2
        Me.OffsetDisUnit.Text = "mm"
        '
        'GcodeTypeBox
        '
        Me.GcodeTypeBox.Controls.Add(Me.GcodeTypeList)
        Me.GcodeTypeBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GcodeTypeBox.Location = New System.Drawing.Point(0, 0)
        Me.GcodeTypeBox.Name = "GcodeTypeBox"
        Me.GcodeTypeBox.Size = New System.Drawing.Size(252, 115)
        Me.GcodeTypeBox.TabIndex = 0
        Me.GcodeTypeBox.TabStop = False
        Me.GcodeTypeBox.Text = "GcodeType"
        '
        'GcodeTypeList
        '
        Me.GcodeTypeList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GcodeTypeList.FormattingEnabled = True
        Me.GcodeTypeList.ItemHeight = 12
        Me.GcodeTypeList.Location = New System.Drawing.Point(3, 17)
        Me.GcodeTypeList.Name = "GcodeTypeList"
        Me.GcodeTypeList.Size = New System.Drawing.Size(246, 88)
        Me.GcodeTypeList.TabIndex = 0
        '
        'DrawBox
        '
        Me.DrawBox.AccessibleRole = System.Windows.Forms.AccessibleRole.Pane
        Me.DrawBox.DisplayPolarCoord = False
        Me.DrawBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DrawBox.HistoryLines = CType(3UI, UInteger)
        Me.DrawBox.Location = New System.Drawing.Point(0, 0)
        Me.DrawBox.Name = "DrawBox"
        Me.DrawBox.PropertyGridWidth = CType(300UI, UInteger)
        Me.DrawBox.Size = New System.Drawing.Size(601, 558)
        Me.DrawBox.TabIndex = 0
        '
        'PipeGcodeDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(857, 558)
        Me.Controls.Add(Me.SplitContainer1)
        Me.KeyPreview = True
        Me.Name = "PipeGcodeDialog"
        Me.Text = "PipeGcodeDialog"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ShapesBox.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.GcodeTypeBox.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents DrawBox As vdControls.vdFramedControl
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ShapesBox As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ReadPipe As System.Windows.Forms.Button
    Friend WithEvents SaveGcode As System.Windows.Forms.Button
    Friend WithEvents ShowGcode As System.Windows.Forms.Button
    Friend WithEvents LeadInAndOutEdit As FreePIPE.LeadInAndOutPanel
    Friend WithEvents GcodeTypeBox As System.Windows.Forms.GroupBox
    Friend WithEvents GcodeTypeList As System.Windows.Forms.ListBox
    Friend WithEvents CutSettingBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents KerfWidthStr As System.Windows.Forms.Label
    Friend WithEvents KerfWidth As System.Windows.Forms.ComboBox
    Friend WithEvents OffsetDisUnit As System.Windows.Forms.Label
    Friend WithEvents ShapeList As System.Windows.Forms.CheckedListBox
End Class
