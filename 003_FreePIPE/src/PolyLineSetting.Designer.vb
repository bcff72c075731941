<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PolyLineSetting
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
        Me.LineType = New System.Windows.Forms.GroupBox()
        Me.SetKerf = New System.Windows.Forms.RadioButton()
        Me.SetMarker = New System.Windows.Forms.RadioButton()
        Me.SetClosed = New System.Windows.Forms.RadioButton()
        Me.Kerf = New System.Windows.Forms.GroupBox()
        Me.KerfOff = New System.Windows.Forms.RadioButton()
        Me.KerfRight = New System.Windows.Forms.RadioButton()
        Me.KerfLeft = New System.Windows.Forms.RadioButton()
        Me.Reverse = New System.Windows.Forms.CheckBox()
        Me.ObjectShow = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.LineType.SuspendLayout()
        Me.Kerf.SuspendLayout()
        CType(Me.ObjectShow, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(417, 234)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 21)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "确定"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 21)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "取消"
        '
        'LineType
        '
        Me.LineType.Controls.Add(Me.SetKerf)
        Me.LineType.Controls.Add(Me.SetMarker)
        Me.LineType.Controls.Add(Me.SetClosed)
        Me.LineType.Location = New System.Drawing.Point(12, 12)
        Me.LineType.Name = "LineType"
        Me.LineType.Size = New System.Drawing.Size(268, 90)
        Me.LineType.TabIndex = 1
        Me.LineType.TabStop = False
        Me.LineType.Text = "LineType"
        '
        'SetKerf
        '
        Me.SetKerf.AutoSize = True
        Me.SetKerf.Location = New System.Drawing.Point(6, 64)
        Me.SetKerf.Name = "SetKerf"
        Me.SetKerf.Size = New System.Drawing.Size(143, 16)
        Me.SetKerf.TabIndex = 2
        Me.SetKerf.Text = "Polyline Set to Kerf"
        Me.SetKerf.UseVisualStyleBackColor = True
        '
        'SetMarker
        '
        Me.SetMarker.AutoSize = True
        Me.SetMarker.Location = New System.Drawing.Point(6, 42)
        Me.SetMarker.Name = "SetMarker"
        Me.SetMarker.Size = New System.Drawing.Size(155, 16)
        Me.SetMarker.TabIndex = 1
        Me.SetMarker.Text = "Polyline Set to Marker"
        Me.SetMarker.UseVisualStyleBackColor = True
        '
        'SetClosed
        '
        Me.SetClosed.AutoSize = True
        Me.SetClosed.Checked = True
        Me.SetClosed.Location = New System.Drawing.Point(6, 20)
        Me.SetClosed.Name = "SetClosed"
        Me.SetClosed.Size = New System.Drawing.Size(155, 16)
        Me.SetClosed.TabIndex = 0
        Me.SetClosed.TabStop = True
        Me.SetClosed.Text = "Polyline Set to Closed"
        Me.SetClosed.UseVisualStyleBackColor = True
        '
        'Kerf
        '
        Me.Kerf.Controls.Add(Me.KerfOff)
        Me.Kerf.Controls.Add(Me.KerfRight)
        Me.Kerf.Controls.Add(Me.KerfLeft)
        Me.Kerf.Location = New System.Drawing.Point(12, 130)
        Me.Kerf.Name = "Kerf"
        Me.Kerf.Size = New System.Drawing.Size(268, 87)
        Me.Kerf.TabIndex = 2
        Me.Kerf.TabStop = False
        Me.Kerf.Text = "Kerf"
        '
        'KerfOff
        '
        Me.KerfOff.AutoSize = True
        Me.KerfOff.Location = New System.Drawing.Point(6, 64)
        Me.KerfOff.Name = "KerfOff"
        Me.KerfOff.Size = New System.Drawing.Size(65, 16)
        Me.KerfOff.TabIndex = 2
        Me.KerfOff.TabStop = True
        Me.KerfOff.Text = "KerfOff"
        Me.KerfOff.UseVisualStyleBackColor = True
        '
        'KerfRight
        '
        Me.KerfRight.AutoSize = True
        Me.KerfRight.Location = New System.Drawing.Point(6, 42)
        Me.KerfRight.Name = "KerfRight"
        Me.KerfRight.Size = New System.Drawing.Size(77, 16)
        Me.KerfRight.TabIndex = 1
        Me.KerfRight.TabStop = True
        Me.KerfRight.Text = "KerfRight"
        Me.KerfRight.UseVisualStyleBackColor = True
        '
        'KerfLeft
        '
        Me.KerfLeft.AutoSize = True
        Me.KerfLeft.Checked = True
        Me.KerfLeft.Location = New System.Drawing.Point(6, 20)
        Me.KerfLeft.Name = "KerfLeft"
        Me.KerfLeft.Size = New System.Drawing.Size(71, 16)
        Me.KerfLeft.TabIndex = 0
        Me.KerfLeft.TabStop = True
        Me.KerfLeft.Text = "KerfLeft"
        Me.KerfLeft.UseVisualStyleBackColor = True
        '
        'Reverse
        '
        Me.Reverse.AutoSize = True
        Me.Reverse.Location = New System.Drawing.Point(12, 108)
        Me.Reverse.Name = "Reverse"
        Me.Reverse.Size = New System.Drawing.Size(120, 16)
        Me.Reverse.TabIndex = 4
        Me.Reverse.Text = "Polyline Reverse"
        Me.Reverse.UseVisualStyleBackColor = True
        '
        'ObjectShow
        '
        Me.ObjectShow.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.ObjectShow.Location = New System.Drawing.Point(286, 12)
        Me.ObjectShow.Name = "ObjectShow"
        Me.ObjectShow.Size = New System.Drawing.Size(277, 205)
        Me.ObjectShow.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.ObjectShow.TabIndex = 5
        Me.ObjectShow.TabStop = False
        '
        'PolyLineSetting
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(575, 272)
        Me.Controls.Add(Me.ObjectShow)
        Me.Controls.Add(Me.Reverse)
        Me.Controls.Add(Me.Kerf)
        Me.Controls.Add(Me.LineType)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PolyLineSetting"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "PolylineSetting"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.LineType.ResumeLayout(False)
        Me.LineType.PerformLayout()
        Me.Kerf.ResumeLayout(False)
        Me.Kerf.PerformLayout()
        CType(Me.ObjectShow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents LineType As System.Windows.Forms.GroupBox
    Friend WithEvents Kerf As System.Windows.Forms.GroupBox
    Friend WithEvents SetKerf As System.Windows.Forms.RadioButton
    Friend WithEvents SetMarker As System.Windows.Forms.RadioButton
    Friend WithEvents SetClosed As System.Windows.Forms.RadioButton
    Friend WithEvents KerfOff As System.Windows.Forms.RadioButton
    Friend WithEvents KerfRight As System.Windows.Forms.RadioButton
    Friend WithEvents KerfLeft As System.Windows.Forms.RadioButton
    Friend WithEvents Reverse As System.Windows.Forms.CheckBox
    Friend WithEvents ObjectShow As System.Windows.Forms.PictureBox
End Class
