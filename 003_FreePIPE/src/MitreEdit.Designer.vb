<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MitreEdit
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
        Me.MitreBox = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.RateWithDiameterStr = New System.Windows.Forms.Label()
        Me.AllAngleStr = New System.Windows.Forms.Label()
        Me.NodeQtyStr = New System.Windows.Forms.Label()
        Me.NoteStr = New System.Windows.Forms.Label()
        Me.RadiusRate = New System.Windows.Forms.ComboBox()
        Me.AllAngle = New System.Windows.Forms.ComboBox()
        Me.NodeQty = New System.Windows.Forms.ComboBox()
        Me.Note = New System.Windows.Forms.TextBox()
        Me.StartLengthStr = New System.Windows.Forms.Label()
        Me.EndLengthStr = New System.Windows.Forms.Label()
        Me.StartLength = New System.Windows.Forms.ComboBox()
        Me.EndLength = New System.Windows.Forms.ComboBox()
        Me.Drawbox = New vdControls.vdFramedControl()
        Me.PipeDataEdit = New FreePIPE.PipeDataPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.MitreBox.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(499, 398)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(207, 38)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(97, 32)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "确定"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel_Button.Location = New System.Drawing.Point(106, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(98, 32)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "取消"
        '
        'MitreBox
        '
        Me.MitreBox.Controls.Add(Me.TableLayoutPanel2)
        Me.MitreBox.Location = New System.Drawing.Point(488, 222)
        Me.MitreBox.Name = "MitreBox"
        Me.MitreBox.Size = New System.Drawing.Size(218, 170)
        Me.MitreBox.TabIndex = 2
        Me.MitreBox.TabStop = False
        Me.MitreBox.Text = "MitreEdit"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.RateWithDiameterStr, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.AllAngleStr, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.NodeQtyStr, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.NoteStr, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.RadiusRate, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.AllAngle, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.NodeQty, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Note, 1, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.StartLengthStr, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.EndLengthStr, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.StartLength, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.EndLength, 1, 4)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 6
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(212, 150)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'RateWithDiameterStr
        '
        Me.RateWithDiameterStr.AutoSize = True
        Me.RateWithDiameterStr.Location = New System.Drawing.Point(3, 0)
        Me.RateWithDiameterStr.Name = "RateWithDiameterStr"
        Me.RateWithDiameterStr.Size = New System.Drawing.Size(65, 12)
        Me.RateWithDiameterStr.TabIndex = 0
        Me.RateWithDiameterStr.Text = "RadiusRate"
        '
        'AllAngleStr
        '
        Me.AllAngleStr.AutoSize = True
        Me.AllAngleStr.Location = New System.Drawing.Point(3, 24)
        Me.AllAngleStr.Name = "AllAngleStr"
        Me.AllAngleStr.Size = New System.Drawing.Size(53, 12)
        Me.AllAngleStr.TabIndex = 1
        Me.AllAngleStr.Text = "AllAngle"
        '
        'NodeQtyStr
        '
        Me.NodeQtyStr.AutoSize = True
        Me.NodeQtyStr.Location = New System.Drawing.Point(3, 48)
        Me.NodeQtyStr.Name = "NodeQtyStr"
        Me.NodeQtyStr.Size = New System.Drawing.Size(47, 12)
        Me.NodeQtyStr.TabIndex = 2
        Me.NodeQtyStr.Text = "NodeQty"
        '
        'NoteStr
        '
        Me.NoteStr.AutoSize = True
        Me.NoteStr.Location = New System.Drawing.Point(3, 120)
        Me.NoteStr.Name = "NoteStr"
        Me.NoteStr.Size = New System.Drawing.Size(29, 12)
        Me.NoteStr.TabIndex = 3
        Me.NoteStr.Text = "Note"
        '
        'RadiusRate
        '
        Me.RadiusRate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadiusRate.FormattingEnabled = True
        Me.RadiusRate.Location = New System.Drawing.Point(103, 3)
        Me.RadiusRate.Name = "RadiusRate"
        Me.RadiusRate.Size = New System.Drawing.Size(106, 20)
        Me.RadiusRate.TabIndex = 5
        '
        'AllAngle
        '
        Me.AllAngle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AllAngle.FormattingEnabled = True
        Me.AllAngle.Location = New System.Drawing.Point(103, 27)
        Me.AllAngle.Name = "AllAngle"
        Me.AllAngle.Size = New System.Drawing.Size(106, 20)
        Me.AllAngle.TabIndex = 6
        '
        'NodeQty
        '
        Me.NodeQty.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NodeQty.FormattingEnabled = True
        Me.NodeQty.Location = New System.Drawing.Point(103, 51)
        Me.NodeQty.Name = "NodeQty"
        Me.NodeQty.Size = New System.Drawing.Size(106, 20)
        Me.NodeQty.TabIndex = 7
        '
        'Note
        '
        Me.Note.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Note.Location = New System.Drawing.Point(103, 123)
        Me.Note.Name = "Note"
        Me.Note.Size = New System.Drawing.Size(106, 21)
        Me.Note.TabIndex = 8
        '
        'StartLengthStr
        '
        Me.StartLengthStr.AutoSize = True
        Me.StartLengthStr.Location = New System.Drawing.Point(3, 72)
        Me.StartLengthStr.Name = "StartLengthStr"
        Me.StartLengthStr.Size = New System.Drawing.Size(53, 12)
        Me.StartLengthStr.TabIndex = 9
        Me.StartLengthStr.Text = "StartLen"
        '
        'EndLengthStr
        '
        Me.EndLengthStr.AutoSize = True
        Me.EndLengthStr.Location = New System.Drawing.Point(3, 96)
        Me.EndLengthStr.Name = "EndLengthStr"
        Me.EndLengthStr.Size = New System.Drawing.Size(41, 12)
        Me.EndLengthStr.TabIndex = 10
        Me.EndLengthStr.Text = "EndLen"
        '
        'StartLength
        '
        Me.StartLength.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StartLength.FormattingEnabled = True
        Me.StartLength.Location = New System.Drawing.Point(103, 75)
        Me.StartLength.Name = "StartLength"
        Me.StartLength.Size = New System.Drawing.Size(106, 20)
        Me.StartLength.TabIndex = 11
        '
        'EndLength
        '
        Me.EndLength.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EndLength.FormattingEnabled = True
        Me.EndLength.Location = New System.Drawing.Point(103, 99)
        Me.EndLength.Name = "EndLength"
        Me.EndLength.Size = New System.Drawing.Size(106, 20)
        Me.EndLength.TabIndex = 12
        '
        'Drawbox
        '
        Me.Drawbox.AccessibleRole = System.Windows.Forms.AccessibleRole.Pane
        Me.Drawbox.DisplayPolarCoord = False
        Me.Drawbox.HistoryLines = CType(3UI, UInteger)
        Me.Drawbox.Location = New System.Drawing.Point(9, 10)
        Me.Drawbox.Name = "Drawbox"
        Me.Drawbox.PropertyGridWidth = CType(250UI, UInteger)
        Me.Drawbox.Size = New System.Drawing.Size(473, 426)
        Me.Drawbox.TabIndex = 3
        '
        'PipeDataEdit
        '
        Me.PipeDataEdit.LengthEnable = True
        Me.PipeDataEdit.Location = New System.Drawing.Point(488, 15)
        Me.PipeDataEdit.Name = "PipeDataEdit"
        Me.PipeDataEdit.NowPipe = Nothing
        Me.PipeDataEdit.PipeNameEnable = True
        Me.PipeDataEdit.PipeNameString = "Mitre"
        Me.PipeDataEdit.PipeODLock = True
        Me.PipeDataEdit.PipeTLock = True
        Me.PipeDataEdit.ShowGrade = False
        Me.PipeDataEdit.ShowLength = False
        Me.PipeDataEdit.ShowQty = True
        Me.PipeDataEdit.Size = New System.Drawing.Size(218, 201)
        Me.PipeDataEdit.TabIndex = 1
        '
        'MitreEdit
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(718, 447)
        Me.Controls.Add(Me.Drawbox)
        Me.Controls.Add(Me.MitreBox)
        Me.Controls.Add(Me.PipeDataEdit)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MitreEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "MitreEdit"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.MitreBox.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents PipeDataEdit As PipeDataPanel
    Friend WithEvents MitreBox As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RateWithDiameterStr As System.Windows.Forms.Label
    Friend WithEvents AllAngleStr As System.Windows.Forms.Label
    Friend WithEvents NodeQtyStr As System.Windows.Forms.Label
    Friend WithEvents NoteStr As System.Windows.Forms.Label
    Friend WithEvents RadiusRate As System.Windows.Forms.ComboBox
    Friend WithEvents AllAngle As System.Windows.Forms.ComboBox
    Friend WithEvents NodeQty As System.Windows.Forms.ComboBox
    Friend WithEvents Note As System.Windows.Forms.TextBox
    Friend WithEvents Drawbox As vdControls.vdFramedControl
    Friend WithEvents StartLengthStr As System.Windows.Forms.Label
    Friend WithEvents EndLengthStr As System.Windows.Forms.Label
    Friend WithEvents StartLength As System.Windows.Forms.ComboBox
    Friend WithEvents EndLength As System.Windows.Forms.ComboBox

End Class
