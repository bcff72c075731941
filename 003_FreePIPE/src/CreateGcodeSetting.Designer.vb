<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CreateGcodeSetting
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
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.PipeNameStr = New System.Windows.Forms.Label()
        Me.PipeOutDiameterStr = New System.Windows.Forms.Label()
        Me.PipeThicknessStr = New System.Windows.Forms.Label()
        Me.CuttingSpeedStr = New System.Windows.Forms.Label()
        Me.NoteStr = New System.Windows.Forms.Label()
        Me.PipeName = New System.Windows.Forms.TextBox()
        Me.OutDiameter = New System.Windows.Forms.TextBox()
        Me.Thickness = New System.Windows.Forms.TextBox()
        Me.CuttingSpeed = New System.Windows.Forms.ComboBox()
        Me.Note = New System.Windows.Forms.TextBox()
        Me.GcodeTypeStr = New System.Windows.Forms.Label()
        Me.GcodeType = New System.Windows.Forms.ComboBox()
        Me.KerfWidthStr = New System.Windows.Forms.Label()
        Me.KerfWidth = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(123, 208)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(176, 35)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(82, 29)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "确定"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel_Button.Location = New System.Drawing.Point(91, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(82, 29)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "取消"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.PipeNameStr, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.PipeOutDiameterStr, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.PipeThicknessStr, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.CuttingSpeedStr, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.NoteStr, 0, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.PipeName, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.OutDiameter, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Thickness, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.CuttingSpeed, 1, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Note, 1, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.GcodeTypeStr, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.GcodeType, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.KerfWidthStr, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.KerfWidth, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label2, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label3, 2, 4)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(12, 12)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 7
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28572!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28572!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28572!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28572!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28572!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28572!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(287, 182)
        Me.TableLayoutPanel2.TabIndex = 1
        '
        'PipeNameStr
        '
        Me.PipeNameStr.AutoSize = True
        Me.PipeNameStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PipeNameStr.Location = New System.Drawing.Point(3, 0)
        Me.PipeNameStr.Name = "PipeNameStr"
        Me.PipeNameStr.Size = New System.Drawing.Size(114, 26)
        Me.PipeNameStr.TabIndex = 0
        Me.PipeNameStr.Text = "PipeName"
        '
        'PipeOutDiameterStr
        '
        Me.PipeOutDiameterStr.AutoSize = True
        Me.PipeOutDiameterStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PipeOutDiameterStr.Location = New System.Drawing.Point(3, 26)
        Me.PipeOutDiameterStr.Name = "PipeOutDiameterStr"
        Me.PipeOutDiameterStr.Size = New System.Drawing.Size(114, 26)
        Me.PipeOutDiameterStr.TabIndex = 1
        Me.PipeOutDiameterStr.Text = "OutDiameter"
        '
        'PipeThicknessStr
        '
        Me.PipeThicknessStr.AutoSize = True
        Me.PipeThicknessStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PipeThicknessStr.Location = New System.Drawing.Point(3, 52)
        Me.PipeThicknessStr.Name = "PipeThicknessStr"
        Me.PipeThicknessStr.Size = New System.Drawing.Size(114, 26)
        Me.PipeThicknessStr.TabIndex = 2
        Me.PipeThicknessStr.Text = "Thickness"
        '
        'CuttingSpeedStr
        '
        Me.CuttingSpeedStr.AutoSize = True
        Me.CuttingSpeedStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CuttingSpeedStr.Location = New System.Drawing.Point(3, 129)
        Me.CuttingSpeedStr.Name = "CuttingSpeedStr"
        Me.CuttingSpeedStr.Size = New System.Drawing.Size(114, 26)
        Me.CuttingSpeedStr.TabIndex = 3
        Me.CuttingSpeedStr.Text = "CuttingSpeed"
        '
        'NoteStr
        '
        Me.NoteStr.AutoSize = True
        Me.NoteStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NoteStr.Location = New System.Drawing.Point(3, 155)
        Me.NoteStr.Name = "NoteStr"
        Me.NoteStr.Size = New System.Drawing.Size(114, 27)
        Me.NoteStr.TabIndex = 4
        Me.NoteStr.Text = "Note"
        '
        'PipeName
        '
        Me.PipeName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PipeName.Location = New System.Drawing.Point(123, 3)
        Me.PipeName.Name = "PipeName"
        Me.PipeName.ReadOnly = True
        Me.PipeName.Size = New System.Drawing.Size(131, 21)
        Me.PipeName.TabIndex = 5
        '
        'OutDiameter
        '
        Me.OutDiameter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OutDiameter.Location = New System.Drawing.Point(123, 29)
        Me.OutDiameter.Name = "OutDiameter"
        Me.OutDiameter.ReadOnly = True
        Me.OutDiameter.Size = New System.Drawing.Size(131, 21)
        Me.OutDiameter.TabIndex = 6
        '
        'Thickness
        '
        Me.Thickness.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Thickness.Location = New System.Drawing.Point(123, 55)
        Me.Thickness.Name = "Thickness"
        Me.Thickness.ReadOnly = True
        Me.Thickness.Size = New System.Drawing.Size(131, 21)
        Me.Thickness.TabIndex = 7
        '
        'CuttingSpeed
        '
        Me.CuttingSpeed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CuttingSpeed.FormattingEnabled = True
        Me.CuttingSpeed.Location = New System.Drawing.Point(123, 132)
        Me.CuttingSpeed.Name = "CuttingSpeed"
        Me.CuttingSpeed.Size = New System.Drawing.Size(131, 20)
        Me.CuttingSpeed.TabIndex = 8
        '
        'Note
        '
        Me.Note.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Note.Location = New System.Drawing.Point(123, 158)
        Me.Note.Name = "Note"
        Me.Note.Size = New System.Drawing.Size(131, 21)
        Me.Note.TabIndex = 9
        '
        'GcodeTypeStr
        '
        Me.GcodeTypeStr.AutoSize = True
        Me.GcodeTypeStr.Location = New System.Drawing.Point(3, 78)
        Me.GcodeTypeStr.Name = "GcodeTypeStr"
        Me.GcodeTypeStr.Size = New System.Drawing.Size(59, 12)
        Me.GcodeTypeStr.TabIndex = 10
        Me.GcodeTypeStr.Text = "GcodeType"
        '
        'GcodeType
        '
        Me.GcodeType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GcodeType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GcodeType.FormattingEnabled = True
        Me.GcodeType.Location = New System.Drawing.Point(123, 81)
        Me.GcodeType.Name = "GcodeType"
        Me.GcodeType.Size = New System.Drawing.Size(131, 20)
        Me.GcodeType.TabIndex = 11
        '
        'KerfWidthStr
        '
        Me.KerfWidthStr.AutoSize = True
        Me.KerfWidthStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KerfWidthStr.Location = New System.Drawing.Point(3, 104)
        Me.KerfWidthStr.Name = "KerfWidthStr"
        Me.KerfWidthStr.Size = New System.Drawing.Size(114, 25)
        Me.KerfWidthStr.TabIndex = 12
        Me.KerfWidthStr.Text = "Kerf_Width"
        '
        'KerfWidth
        '
        Me.KerfWidth.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KerfWidth.FormattingEnabled = True
        Me.KerfWidth.Location = New System.Drawing.Point(123, 107)
        Me.KerfWidth.Name = "KerfWidth"
        Me.KerfWidth.Size = New System.Drawing.Size(131, 20)
        Me.KerfWidth.TabIndex = 13
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(260, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 12)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "mm"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(260, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(17, 12)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "mm"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(260, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 12)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "mm"
        '
        'CreateGcodeSetting
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(311, 254)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CreateGcodeSetting"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "代码参数"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PipeNameStr As System.Windows.Forms.Label
    Friend WithEvents PipeOutDiameterStr As System.Windows.Forms.Label
    Friend WithEvents PipeThicknessStr As System.Windows.Forms.Label
    Friend WithEvents CuttingSpeedStr As System.Windows.Forms.Label
    Friend WithEvents NoteStr As System.Windows.Forms.Label
    Friend WithEvents PipeName As System.Windows.Forms.TextBox
    Friend WithEvents OutDiameter As System.Windows.Forms.TextBox
    Friend WithEvents Thickness As System.Windows.Forms.TextBox
    Friend WithEvents CuttingSpeed As System.Windows.Forms.ComboBox
    Friend WithEvents Note As System.Windows.Forms.TextBox
    Friend WithEvents GcodeTypeStr As System.Windows.Forms.Label
    Friend WithEvents GcodeType As System.Windows.Forms.ComboBox
    Friend WithEvents KerfWidthStr As System.Windows.Forms.Label
    Friend WithEvents KerfWidth As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
