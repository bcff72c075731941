<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LeadInAndOutPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.LeadInAndOutBox = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
        Me.LeadInBox = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel
        Me.LeadInONOFF = New System.Windows.Forms.CheckBox
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel
        Me.LeadInLenStr = New System.Windows.Forms.Label
        Me.LeadInLen = New System.Windows.Forms.ComboBox
        Me.LeadOutBox = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel
        Me.LeadOutONOFF = New System.Windows.Forms.CheckBox
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel
        Me.LeadOutLenStr = New System.Windows.Forms.Label
        Me.LeadOutLen = New System.Windows.Forms.ComboBox
        Me.LeadInAndOutBox.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.LeadInBox.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.LeadOutBox.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.SuspendLayout()
        '
        'LeadInAndOutBox
        '
        Me.LeadInAndOutBox.Controls.Add(Me.TableLayoutPanel3)
        Me.LeadInAndOutBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LeadInAndOutBox.Location = New System.Drawing.Point(0, 0)
        Me.LeadInAndOutBox.Name = "LeadInAndOutBox"
        Me.LeadInAndOutBox.Size = New System.Drawing.Size(200, 180)
        Me.LeadInAndOutBox.TabIndex = 3
        Me.LeadInAndOutBox.TabStop = False
        Me.LeadInAndOutBox.Text = "LeadInAndOut"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 1
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.LeadInBox, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.LeadOutBox, 0, 1)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(194, 160)
        Me.TableLayoutPanel3.TabIndex = 3
        '
        'LeadInBox
        '
        Me.LeadInBox.Controls.Add(Me.TableLayoutPanel4)
        Me.LeadInBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LeadInBox.Location = New System.Drawing.Point(3, 3)
        Me.LeadInBox.Name = "LeadInBox"
        Me.LeadInBox.Size = New System.Drawing.Size(188, 74)
        Me.LeadInBox.TabIndex = 0
        Me.LeadInBox.TabStop = False
        Me.LeadInBox.Text = "LeadIn"
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 1
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.LeadInONOFF, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.TableLayoutPanel6, 0, 1)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 2
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 44.44444!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 55.55556!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(182, 54)
        Me.TableLayoutPanel4.TabIndex = 0
        '
        'LeadInONOFF
        '
        Me.LeadInONOFF.AutoSize = True
        Me.LeadInONOFF.Checked = True
        Me.LeadInONOFF.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LeadInONOFF.Location = New System.Drawing.Point(3, 3)
        Me.LeadInONOFF.Name = "LeadInONOFF"
        Me.LeadInONOFF.Size = New System.Drawing.Size(60, 16)
        Me.LeadInONOFF.TabIndex = 0
        Me.LeadInONOFF.Text = "ON/OFF"
        Me.LeadInONOFF.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.ColumnCount = 2
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.LeadInLenStr, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.LeadInLen, 1, 0)
        Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(3, 26)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 1
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(176, 25)
        Me.TableLayoutPanel6.TabIndex = 1
        '
        'LeadInLenStr
        '
        Me.LeadInLenStr.AutoSize = True
        Me.LeadInLenStr.Location = New System.Drawing.Point(3, 0)
        Me.LeadInLenStr.Name = "LeadInLenStr"
        Me.LeadInLenStr.Size = New System.Drawing.Size(41, 12)
        Me.LeadInLenStr.TabIndex = 0
        Me.LeadInLenStr.Text = "Length"
        '
        'LeadInLen
        '
        Me.LeadInLen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LeadInLen.FormattingEnabled = True
        Me.LeadInLen.Location = New System.Drawing.Point(83, 3)
        Me.LeadInLen.Name = "LeadInLen"
        Me.LeadInLen.Size = New System.Drawing.Size(90, 20)
        Me.LeadInLen.TabIndex = 1
        '
        'LeadOutBox
        '
        Me.LeadOutBox.Controls.Add(Me.TableLayoutPanel5)
        Me.LeadOutBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LeadOutBox.Location = New System.Drawing.Point(3, 83)
        Me.LeadOutBox.Name = "LeadOutBox"
        Me.LeadOutBox.Size = New System.Drawing.Size(188, 74)
        Me.LeadOutBox.TabIndex = 1
        Me.LeadOutBox.TabStop = False
        Me.LeadOutBox.Text = "LeadOut"
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 1
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.LeadOutONOFF, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.TableLayoutPanel7, 0, 1)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 2
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 44.44444!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 55.55556!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(182, 54)
        Me.TableLayoutPanel5.TabIndex = 0
        '
        'LeadOutONOFF
        '
        Me.LeadOutONOFF.AutoSize = True
        Me.LeadOutONOFF.Checked = True
        Me.LeadOutONOFF.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LeadOutONOFF.Location = New System.Drawing.Point(3, 3)
        Me.LeadOutONOFF.Name = "LeadOutONOFF"
        Me.LeadOutONOFF.Size = New System.Drawing.Size(60, 16)
        Me.LeadOutONOFF.TabIndex = 0
        Me.LeadOutONOFF.Text = "ON/OFF"
        Me.LeadOutONOFF.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.ColumnCount = 2
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel7.Controls.Add(Me.LeadOutLenStr, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.LeadOutLen, 1, 0)
        Me.TableLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(3, 26)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 1
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(176, 25)
        Me.TableLayoutPanel7.TabIndex = 1
        '
        'LeadOutLenStr
        '
        Me.LeadOutLenStr.AutoSize = True
        Me.LeadOutLenStr.Location = New System.Drawing.Point(3, 0)
        Me.LeadOutLenStr.Name = "LeadOutLenStr"
        Me.LeadOutLenStr.Size = New System.Drawing.Size(41, 12)
        Me.LeadOutLenStr.TabIndex = 0
        Me.LeadOutLenStr.Text = "Length"
        '
        'LeadOutLen
        '
        Me.LeadOutLen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LeadOutLen.FormattingEnabled = True
        Me.LeadOutLen.Location = New System.Drawing.Point(83, 3)
        Me.LeadOutLen.Name = "LeadOutLen"
        Me.LeadOutLen.Size = New System.Drawing.Size(90, 20)
        Me.LeadOutLen.TabIndex = 1
        '
        'LeadInAndOutPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LeadInAndOutBox)
        Me.MaximumSize = New System.Drawing.Size(1000, 300)
        Me.MinimumSize = New System.Drawing.Size(180, 175)
        Me.Name = "LeadInAndOutPanel"
        Me.Size = New System.Drawing.Size(200, 180)
        Me.LeadInAndOutBox.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.LeadInBox.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.LeadOutBox.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LeadInAndOutBox As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LeadInBox As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LeadInONOFF As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LeadInLenStr As System.Windows.Forms.Label
    Friend WithEvents LeadInLen As System.Windows.Forms.ComboBox
    Friend WithEvents LeadOutBox As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LeadOutONOFF As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LeadOutLenStr As System.Windows.Forms.Label
    Friend WithEvents LeadOutLen As System.Windows.Forms.ComboBox

End Class
