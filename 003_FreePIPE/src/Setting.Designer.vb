<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Setting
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Using_Button = New System.Windows.Forms.Button()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.PipeSpaceStr = New System.Windows.Forms.Label()
        Me.PipeSpaceBox = New System.Windows.Forms.ComboBox()
        Me.MaxJoinClearanceStr = New System.Windows.Forms.Label()
        Me.ArrowHeadSizeStr = New System.Windows.Forms.Label()
        Me.CutSimulateSpeedStr = New System.Windows.Forms.Label()
        Me.MaxJoinClearanceBox = New System.Windows.Forms.ComboBox()
        Me.ArrowHeadSizeBox = New System.Windows.Forms.ComboBox()
        Me.CutSimulateSpeedTrack = New System.Windows.Forms.TrackBar()
        Me.LanguageStr = New System.Windows.Forms.Label()
        Me.LanguageBox = New System.Windows.Forms.ComboBox()
        Me.GcodeNormalPathStr = New System.Windows.Forms.Label()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.GcodeNormalPathBox = New System.Windows.Forms.TextBox()
        Me.GcodeNormalPathChange = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.CutSimulateSpeedTrack, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Using_Button, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(240, 211)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(268, 34)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel_Button.Location = New System.Drawing.Point(181, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(84, 28)
        Me.Cancel_Button.TabIndex = 2
        Me.Cancel_Button.Text = "取消"
        '
        'OK_Button
        '
        Me.OK_Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OK_Button.Location = New System.Drawing.Point(92, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(83, 28)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "确定"
        '
        'Using_Button
        '
        Me.Using_Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Using_Button.Location = New System.Drawing.Point(3, 3)
        Me.Using_Button.Name = "Using_Button"
        Me.Using_Button.Size = New System.Drawing.Size(83, 28)
        Me.Using_Button.TabIndex = 3
        Me.Using_Button.Text = "应用"
        Me.Using_Button.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 160.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.PipeSpaceStr, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.PipeSpaceBox, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.MaxJoinClearanceStr, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.ArrowHeadSizeStr, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.CutSimulateSpeedStr, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.MaxJoinClearanceBox, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.ArrowHeadSizeBox, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.CutSimulateSpeedTrack, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.LanguageStr, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.LanguageBox, 1, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.GcodeNormalPathStr, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel3, 1, 4)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(12, 12)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 6
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66666!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(496, 193)
        Me.TableLayoutPanel2.TabIndex = 1
        '
        'PipeSpaceStr
        '
        Me.PipeSpaceStr.AutoSize = True
        Me.PipeSpaceStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PipeSpaceStr.Location = New System.Drawing.Point(3, 0)
        Me.PipeSpaceStr.Name = "PipeSpaceStr"
        Me.PipeSpaceStr.Size = New System.Drawing.Size(154, 32)
        Me.PipeSpaceStr.TabIndex = 0
        Me.PipeSpaceStr.Text = "管零件套料间隙"
        '
        'PipeSpaceBox
        '
        Me.PipeSpaceBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PipeSpaceBox.FormattingEnabled = True
        Me.PipeSpaceBox.Location = New System.Drawing.Point(163, 3)
        Me.PipeSpaceBox.Name = "PipeSpaceBox"
        Me.PipeSpaceBox.Size = New System.Drawing.Size(330, 20)
        Me.PipeSpaceBox.TabIndex = 1
        '
        'MaxJoinClearanceStr
        '
        Me.MaxJoinClearanceStr.AutoSize = True
        Me.MaxJoinClearanceStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MaxJoinClearanceStr.Location = New System.Drawing.Point(3, 32)
        Me.MaxJoinClearanceStr.Name = "MaxJoinClearanceStr"
        Me.MaxJoinClearanceStr.Size = New System.Drawing.Size(154, 32)
        Me.MaxJoinClearanceStr.TabIndex = 5
        Me.MaxJoinClearanceStr.Text = "图元对像连接最大允许间隙"
        '
        'ArrowHeadSizeStr
        '
        Me.ArrowHeadSizeStr.AutoSize = True
        Me.ArrowHeadSizeStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ArrowHeadSizeStr.Enabled = False
        Me.ArrowHeadSizeStr.Location = New System.Drawing.Point(3, 64)
        Me.ArrowHeadSizeStr.Name = "ArrowHeadSizeStr"
        Me.ArrowHeadSizeStr.Size = New System.Drawing.Size(154, 32)
        Me.ArrowHeadSizeStr.TabIndex = 6
        Me.ArrowHeadSizeStr.Text = "模拟切割时的箭头大小"
        '
        'CutSimulateSpeedStr
        '
        Me.CutSimulateSpeedStr.AutoSize = True
        Me.CutSimulateSpeedStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CutSimulateSpeedStr.Location = New System.Drawing.Point(3, 96)
        Me.CutSimulateSpeedStr.Name = "CutSimulateSpeedStr"
        Me.CutSimulateSpeedStr.Size = New System.Drawing.Size(154, 32)
        Me.CutSimulateSpeedStr.TabIndex = 7
        Me.CutSimulateSpeedStr.Text = "模拟切割速度"
        '
        'MaxJoinClearanceBox
        '
        Me.MaxJoinClearanceBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MaxJoinClearanceBox.FormattingEnabled = True
        Me.MaxJoinClearanceBox.Location = New System.Drawing.Point(163, 35)
        Me.MaxJoinClearanceBox.Name = "MaxJoinClearanceBox"
        Me.MaxJoinClearanceBox.Size = New System.Drawing.Size(330, 20)
        Me.MaxJoinClearanceBox.TabIndex = 11
        '
        'ArrowHeadSizeBox
        '
        Me.ArrowHeadSizeBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ArrowHeadSizeBox.Enabled = False
        Me.ArrowHeadSizeBox.FormattingEnabled = True
        Me.ArrowHeadSizeBox.Location = New System.Drawing.Point(163, 67)
        Me.ArrowHeadSizeBox.Name = "ArrowHeadSizeBox"
        Me.ArrowHeadSizeBox.Size = New System.Drawing.Size(330, 20)
        Me.ArrowHeadSizeBox.TabIndex = 12
        '
        'CutSimulateSpeedTrack
        '
        Me.CutSimulateSpeedTrack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CutSimulateSpeedTrack.Location = New System.Drawing.Point(163, 99)
        Me.CutSimulateSpeedTrack.Maximum = 1000
        Me.CutSimulateSpeedTrack.Minimum = 1
        Me.CutSimulateSpeedTrack.Name = "CutSimulateSpeedTrack"
        Me.CutSimulateSpeedTrack.Size = New System.Drawing.Size(330, 26)
        Me.CutSimulateSpeedTrack.TabIndex = 17
        Me.CutSimulateSpeedTrack.Value = 500
        '
        'LanguageStr
        '
        Me.LanguageStr.AutoSize = True
        Me.LanguageStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LanguageStr.Location = New System.Drawing.Point(3, 160)
        Me.LanguageStr.Name = "LanguageStr"
        Me.LanguageStr.Size = New System.Drawing.Size(154, 33)
        Me.LanguageStr.TabIndex = 14
        Me.LanguageStr.Text = "设置语言"
        '
        'LanguageBox
        '
        Me.LanguageBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LanguageBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LanguageBox.FormattingEnabled = True
        Me.LanguageBox.Location = New System.Drawing.Point(163, 163)
        Me.LanguageBox.Name = "LanguageBox"
        Me.LanguageBox.Size = New System.Drawing.Size(330, 20)
        Me.LanguageBox.TabIndex = 15
        '
        'GcodeNormalPathStr
        '
        Me.GcodeNormalPathStr.AutoSize = True
        Me.GcodeNormalPathStr.Location = New System.Drawing.Point(3, 128)
        Me.GcodeNormalPathStr.Name = "GcodeNormalPathStr"
        Me.GcodeNormalPathStr.Size = New System.Drawing.Size(107, 12)
        Me.GcodeNormalPathStr.TabIndex = 18
        Me.GcodeNormalPathStr.Text = "G代码默认保存路径"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.GcodeNormalPathBox, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.GcodeNormalPathChange, 1, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(163, 131)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(330, 26)
        Me.TableLayoutPanel3.TabIndex = 19
        '
        'GcodeNormalPathBox
        '
        Me.GcodeNormalPathBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GcodeNormalPathBox.Location = New System.Drawing.Point(3, 3)
        Me.GcodeNormalPathBox.Name = "GcodeNormalPathBox"
        Me.GcodeNormalPathBox.ReadOnly = True
        Me.GcodeNormalPathBox.Size = New System.Drawing.Size(284, 21)
        Me.GcodeNormalPathBox.TabIndex = 0
        '
        'GcodeNormalPathChange
        '
        Me.GcodeNormalPathChange.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GcodeNormalPathChange.Location = New System.Drawing.Point(293, 3)
        Me.GcodeNormalPathChange.Name = "GcodeNormalPathChange"
        Me.GcodeNormalPathChange.Size = New System.Drawing.Size(34, 20)
        Me.GcodeNormalPathChange.TabIndex = 1
        Me.GcodeNormalPathChange.Text = "..."
        Me.GcodeNormalPathChange.UseVisualStyleBackColor = True
        '
        'Setting
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(520, 257)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Setting"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Setting"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.CutSimulateSpeedTrack, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Using_Button As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PipeSpaceStr As System.Windows.Forms.Label
    Friend WithEvents PipeSpaceBox As System.Windows.Forms.ComboBox
    Friend WithEvents MaxJoinClearanceStr As System.Windows.Forms.Label
    Friend WithEvents ArrowHeadSizeStr As System.Windows.Forms.Label
    Friend WithEvents CutSimulateSpeedStr As System.Windows.Forms.Label
    Friend WithEvents MaxJoinClearanceBox As System.Windows.Forms.ComboBox
    Friend WithEvents ArrowHeadSizeBox As System.Windows.Forms.ComboBox
    Friend WithEvents LanguageStr As System.Windows.Forms.Label
    Friend WithEvents LanguageBox As System.Windows.Forms.ComboBox
    Friend WithEvents CutSimulateSpeedTrack As System.Windows.Forms.TrackBar
    Friend WithEvents GcodeNormalPathStr As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GcodeNormalPathBox As System.Windows.Forms.TextBox
    Friend WithEvents GcodeNormalPathChange As System.Windows.Forms.Button

End Class
