<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShapesSelect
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.EndCut = New System.Windows.Forms.PictureBox
        Me.Notch = New System.Windows.Forms.PictureBox
        Me.Opening = New System.Windows.Forms.PictureBox
        Me.Threeply = New System.Windows.Forms.PictureBox
        Me.Trevet = New System.Windows.Forms.PictureBox
        Me.Sit = New System.Windows.Forms.PictureBox
        Me.Penetration = New System.Windows.Forms.PictureBox
        Me.Flower = New System.Windows.Forms.PictureBox
        Me.PictureBox9 = New System.Windows.Forms.PictureBox
        Me.HelpMsg = New System.Windows.Forms.Label
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.EndCut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Notch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Opening, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Threeply, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Trevet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Sit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Penetration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Flower, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(385, 422)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(216, 35)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(102, 29)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "确定"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel_Button.Location = New System.Drawing.Point(111, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(102, 29)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "取消"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.Controls.Add(Me.EndCut, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Notch, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Opening, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Threeply, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Trevet, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Sit, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Penetration, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Flower, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.PictureBox9, 1, 1)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(12, 12)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(589, 404)
        Me.TableLayoutPanel2.TabIndex = 1
        '
        'EndCut
        '
        Me.EndCut.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.EndCut.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EndCut.Image = My.Resources.Resources.EndCut
        Me.EndCut.Location = New System.Drawing.Point(3, 3)
        Me.EndCut.Name = "EndCut"
        Me.EndCut.Size = New System.Drawing.Size(190, 128)
        Me.EndCut.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.EndCut.TabIndex = 0
        Me.EndCut.TabStop = False
        '
        'Notch
        '
        Me.Notch.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Notch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Notch.Image = My.Resources.Resources.Notch
        Me.Notch.Location = New System.Drawing.Point(199, 3)
        Me.Notch.Name = "Notch"
        Me.Notch.Size = New System.Drawing.Size(190, 128)
        Me.Notch.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Notch.TabIndex = 1
        Me.Notch.TabStop = False
        '
        'Opening
        '
        Me.Opening.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Opening.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Opening.Image = My.Resources.Resources.Open
        Me.Opening.Location = New System.Drawing.Point(395, 3)
        Me.Opening.Name = "Opening"
        Me.Opening.Size = New System.Drawing.Size(191, 128)
        Me.Opening.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Opening.TabIndex = 2
        Me.Opening.TabStop = False
        '
        'Threeply
        '
        Me.Threeply.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Threeply.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Threeply.Image = My.Resources.Resources.Threeply
        Me.Threeply.Location = New System.Drawing.Point(395, 137)
        Me.Threeply.Name = "Threeply"
        Me.Threeply.Size = New System.Drawing.Size(191, 128)
        Me.Threeply.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Threeply.TabIndex = 5
        Me.Threeply.TabStop = False
        '
        'Trevet
        '
        Me.Trevet.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Trevet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Trevet.Image = My.Resources.Resources.Trevet
        Me.Trevet.Location = New System.Drawing.Point(395, 271)
        Me.Trevet.Name = "Trevet"
        Me.Trevet.Size = New System.Drawing.Size(191, 130)
        Me.Trevet.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Trevet.TabIndex = 8
        Me.Trevet.TabStop = False
        '
        'Sit
        '
        Me.Sit.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Sit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Sit.Image = My.Resources.Resources.Sit
        Me.Sit.Location = New System.Drawing.Point(199, 271)
        Me.Sit.Name = "Sit"
        Me.Sit.Size = New System.Drawing.Size(190, 130)
        Me.Sit.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Sit.TabIndex = 4
        Me.Sit.TabStop = False
        '
        'Penetration
        '
        Me.Penetration.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Penetration.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Penetration.Image = My.Resources.Resources.Penetration
        Me.Penetration.Location = New System.Drawing.Point(3, 271)
        Me.Penetration.Name = "Penetration"
        Me.Penetration.Size = New System.Drawing.Size(190, 130)
        Me.Penetration.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Penetration.TabIndex = 3
        Me.Penetration.TabStop = False
        '
        'Flower
        '
        Me.Flower.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Flower.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Flower.Image = My.Resources.Resources.Flower
        Me.Flower.Location = New System.Drawing.Point(3, 137)
        Me.Flower.Name = "Flower"
        Me.Flower.Size = New System.Drawing.Size(190, 128)
        Me.Flower.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Flower.TabIndex = 7
        Me.Flower.TabStop = False
        '
        'PictureBox9
        '
        Me.PictureBox9.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.PictureBox9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox9.Location = New System.Drawing.Point(199, 137)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(190, 128)
        Me.PictureBox9.TabIndex = 9
        Me.PictureBox9.TabStop = False
        Me.PictureBox9.Visible = False
        '
        'HelpMsg
        '
        Me.HelpMsg.AutoSize = True
        Me.HelpMsg.Location = New System.Drawing.Point(13, 433)
        Me.HelpMsg.Name = "HelpMsg"
        Me.HelpMsg.Size = New System.Drawing.Size(53, 12)
        Me.HelpMsg.TabIndex = 2
        Me.HelpMsg.Text = "Nothing!"
        '
        'ShapesSelect
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(613, 460)
        Me.Controls.Add(Me.HelpMsg)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ShapesSelect"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ShapesSelect"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.EndCut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Notch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Opening, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Threeply, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Trevet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Sit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Penetration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Flower, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents EndCut As System.Windows.Forms.PictureBox
    Friend WithEvents Notch As System.Windows.Forms.PictureBox
    Friend WithEvents Opening As System.Windows.Forms.PictureBox
    Friend WithEvents Penetration As System.Windows.Forms.PictureBox
    Friend WithEvents Sit As System.Windows.Forms.PictureBox
    Friend WithEvents Threeply As System.Windows.Forms.PictureBox
    Friend WithEvents Flower As System.Windows.Forms.PictureBox
    Friend WithEvents HelpMsg As System.Windows.Forms.Label
    Friend WithEvents Trevet As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox

End Class
