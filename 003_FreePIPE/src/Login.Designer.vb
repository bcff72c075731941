<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Login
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
        Me.NewType = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.Pipe = New System.Windows.Forms.RadioButton()
        Me.Nest = New System.Windows.Forms.RadioButton()
        Me.Gcode = New System.Windows.Forms.RadioButton()
        Me.HelpBox = New System.Windows.Forms.RichTextBox()
        Me.UserNameBox = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.UserNameStr = New System.Windows.Forms.Label()
        Me.UserName = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.NewType.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.UserNameBox.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(231, 202)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(195, 37)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(91, 31)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "确定"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel_Button.Location = New System.Drawing.Point(100, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(92, 31)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "取消"
        '
        'NewType
        '
        Me.NewType.Controls.Add(Me.TableLayoutPanel3)
        Me.NewType.Location = New System.Drawing.Point(12, 12)
        Me.NewType.Name = "NewType"
        Me.NewType.Size = New System.Drawing.Size(414, 120)
        Me.NewType.TabIndex = 1
        Me.NewType.TabStop = False
        Me.NewType.Text = "SelectNewType"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.TableLayoutPanel4, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.HelpBox, 1, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(408, 100)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 1
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.Pipe, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Nest, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Gcode, 0, 2)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 3
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(198, 94)
        Me.TableLayoutPanel4.TabIndex = 1
        '
        'Pipe
        '
        Me.Pipe.AutoSize = True
        Me.Pipe.Checked = True
        Me.Pipe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Pipe.Location = New System.Drawing.Point(3, 3)
        Me.Pipe.Name = "Pipe"
        Me.Pipe.Size = New System.Drawing.Size(192, 25)
        Me.Pipe.TabIndex = 0
        Me.Pipe.TabStop = True
        Me.Pipe.Text = "Pipe"
        Me.Pipe.UseVisualStyleBackColor = True
        '
        'Nest
        '
        Me.Nest.AutoSize = True
        Me.Nest.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Nest.Location = New System.Drawing.Point(3, 34)
        Me.Nest.Name = "Nest"
        Me.Nest.Size = New System.Drawing.Size(192, 25)
        Me.Nest.TabIndex = 1
        Me.Nest.Text = "Nest"
        Me.Nest.UseVisualStyleBackColor = True
        '
        'Gcode
        '
        Me.Gcode.AutoSize = True
        Me.Gcode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Gcode.Location = New System.Drawing.Point(3, 65)
        Me.Gcode.Name = "Gcode"
        Me.Gcode.Size = New System.Drawing.Size(192, 26)
        Me.Gcode.TabIndex = 2
        Me.Gcode.Text = "Gcode"
        Me.Gcode.UseVisualStyleBackColor = True
        '
        'HelpBox
        '
        Me.HelpBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HelpBox.Location = New System.Drawing.Point(207, 3)
        Me.HelpBox.Name = "HelpBox"
        Me.HelpBox.ReadOnly = True
        Me.HelpBox.Size = New System.Drawing.Size(198, 94)
        Me.HelpBox.TabIndex = 2
        Me.HelpBox.Text = ""
        '
        'UserNameBox
        '
        Me.UserNameBox.Controls.Add(Me.TableLayoutPanel2)
        Me.UserNameBox.Location = New System.Drawing.Point(12, 138)
        Me.UserNameBox.Name = "UserNameBox"
        Me.UserNameBox.Size = New System.Drawing.Size(414, 48)
        Me.UserNameBox.TabIndex = 2
        Me.UserNameBox.TabStop = False
        Me.UserNameBox.Text = "UserName"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.UserNameStr, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.UserName, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(408, 28)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'UserNameStr
        '
        Me.UserNameStr.AutoSize = True
        Me.UserNameStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UserNameStr.Location = New System.Drawing.Point(3, 0)
        Me.UserNameStr.Name = "UserNameStr"
        Me.UserNameStr.Size = New System.Drawing.Size(114, 28)
        Me.UserNameStr.TabIndex = 0
        Me.UserNameStr.Text = "UserName:"
        Me.UserNameStr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UserName
        '
        Me.UserName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UserName.FormattingEnabled = True
        Me.UserName.Location = New System.Drawing.Point(123, 3)
        Me.UserName.Name = "UserName"
        Me.UserName.Size = New System.Drawing.Size(282, 20)
        Me.UserName.TabIndex = 1
        '
        'Login
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(438, 250)
        Me.Controls.Add(Me.UserNameBox)
        Me.Controls.Add(Me.NewType)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Login"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Login"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.NewType.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.UserNameBox.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents NewType As System.Windows.Forms.GroupBox
    Friend WithEvents UserNameBox As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents UserNameStr As System.Windows.Forms.Label
    Friend WithEvents UserName As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Pipe As System.Windows.Forms.RadioButton
    Friend WithEvents Nest As System.Windows.Forms.RadioButton
    Friend WithEvents Gcode As System.Windows.Forms.RadioButton
    Friend WithEvents HelpBox As System.Windows.Forms.RichTextBox

End Class
