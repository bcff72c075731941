<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BevelEdit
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
        Me.BevelBox = New System.Windows.Forms.GroupBox()
        Me.Bevel8PType = New System.Windows.Forms.RadioButton()
        Me.Bevel8PPanel = New System.Windows.Forms.Panel()
        Me.Bevel0Str = New System.Windows.Forms.Label()
        Me.Bevel0 = New System.Windows.Forms.TextBox()
        Me.Bevel1Str = New System.Windows.Forms.Label()
        Me.Bevel1 = New System.Windows.Forms.TextBox()
        Me.Bevel2Str = New System.Windows.Forms.Label()
        Me.Bevel2 = New System.Windows.Forms.TextBox()
        Me.Bevel3Str = New System.Windows.Forms.Label()
        Me.Bevel3 = New System.Windows.Forms.TextBox()
        Me.Bevel4Str = New System.Windows.Forms.Label()
        Me.Bevel4 = New System.Windows.Forms.TextBox()
        Me.Bevel5Str = New System.Windows.Forms.Label()
        Me.Bevel5 = New System.Windows.Forms.TextBox()
        Me.Bevel6Str = New System.Windows.Forms.Label()
        Me.Bevel6 = New System.Windows.Forms.TextBox()
        Me.Bevel7Str = New System.Windows.Forms.Label()
        Me.Bevel7 = New System.Windows.Forms.TextBox()
        Me.DBType = New System.Windows.Forms.RadioButton()
        Me.DBevel = New System.Windows.Forms.TextBox()
        Me.FBType = New System.Windows.Forms.RadioButton()
        Me.FBevel = New System.Windows.Forms.TextBox()
        Me.UnitStr = New System.Windows.Forms.Label()
        Me.BevelBox.SuspendLayout()
        Me.Bevel8PPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'BevelBox
        '
        Me.BevelBox.Controls.Add(Me.Bevel8PType)
        Me.BevelBox.Controls.Add(Me.Bevel8PPanel)
        Me.BevelBox.Controls.Add(Me.DBType)
        Me.BevelBox.Controls.Add(Me.DBevel)
        Me.BevelBox.Controls.Add(Me.FBType)
        Me.BevelBox.Controls.Add(Me.FBevel)
        Me.BevelBox.Controls.Add(Me.UnitStr)
        Me.BevelBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BevelBox.Location = New System.Drawing.Point(0, 0)
        Me.BevelBox.Name = "BevelBox"
        Me.BevelBox.Size = New System.Drawing.Size(321, 262)
        Me.BevelBox.TabIndex = 0
        Me.BevelBox.TabStop = False
        Me.BevelBox.Text = "Bevel"
        '
        'Bevel8PType
        '
        Me.Bevel8PType.AutoSize = True
        Me.Bevel8PType.Location = New System.Drawing.Point(10, 18)
        Me.Bevel8PType.Name = "Bevel8PType"
        Me.Bevel8PType.Size = New System.Drawing.Size(150, 16)
        Me.Bevel8PType.TabIndex = 0
        Me.Bevel8PType.TabStop = True
        Me.Bevel8PType.Text = "Dynamic Bevel 8 Point"
        Me.Bevel8PType.UseVisualStyleBackColor = True
        '
        'Bevel8PPanel
        '
        Me.Bevel8PPanel.Controls.Add(Me.Bevel0Str)
        Me.Bevel8PPanel.Controls.Add(Me.Bevel1Str)
        Me.Bevel8PPanel.Controls.Add(Me.Bevel2Str)
        Me.Bevel8PPanel.Controls.Add(Me.Bevel3Str)
        Me.Bevel8PPanel.Controls.Add(Me.Bevel4Str)
        Me.Bevel8PPanel.Controls.Add(Me.Bevel5Str)
        Me.Bevel8PPanel.Controls.Add(Me.Bevel6Str)
        Me.Bevel8PPanel.Controls.Add(Me.Bevel7Str)
        Me.Bevel8PPanel.Controls.Add(Me.Bevel0)
        Me.Bevel8PPanel.Controls.Add(Me.Bevel1)
        Me.Bevel8PPanel.Controls.Add(Me.Bevel2)
        Me.Bevel8PPanel.Controls.Add(Me.Bevel3)
        Me.Bevel8PPanel.Controls.Add(Me.Bevel4)
        Me.Bevel8PPanel.Controls.Add(Me.Bevel5)
        Me.Bevel8PPanel.Controls.Add(Me.Bevel6)
        Me.Bevel8PPanel.Controls.Add(Me.Bevel7)
        Me.Bevel8PPanel.Location = New System.Drawing.Point(20, 38)
        Me.Bevel8PPanel.Name = "Bevel8PPanel"
        Me.Bevel8PPanel.Size = New System.Drawing.Size(230, 108)
        Me.Bevel8PPanel.TabIndex = 1
        '
        'Bevel0Str
        '
        Me.Bevel0Str.AutoSize = True
        Me.Bevel0Str.Location = New System.Drawing.Point(5, 6)
        Me.Bevel0Str.Name = "Bevel0Str"
        Me.Bevel0Str.Size = New System.Drawing.Size(35, 12)
        Me.Bevel0Str.TabIndex = 0
        Me.Bevel0Str.Text = "0°"
        '
        'Bevel0
        '
        Me.Bevel0.Location = New System.Drawing.Point(40, 3)
        Me.Bevel0.Name = "Bevel0"
        Me.Bevel0.Size = New System.Drawing.Size(60, 21)
        Me.Bevel0.TabIndex = 1
        '
        'Bevel1Str
        '
        Me.Bevel1Str.AutoSize = True
        Me.Bevel1Str.Location = New System.Drawing.Point(5, 33)
        Me.Bevel1Str.Name = "Bevel1Str"
        Me.Bevel1Str.Size = New System.Drawing.Size(35, 12)
        Me.Bevel1Str.TabIndex = 2
        Me.Bevel1Str.Text = "45°"
        '
        'Bevel1
        '
        Me.Bevel1.Location = New System.Drawing.Point(40, 30)
        Me.Bevel1.Name = "Bevel1"
        Me.Bevel1.Size = New System.Drawing.Size(60, 21)
        Me.Bevel1.TabIndex = 3
        '
        'Bevel2Str
        '
        Me.Bevel2Str.AutoSize = True
        Me.Bevel2Str.Location = New System.Drawing.Point(5, 60)
        Me.Bevel2Str.Name = "Bevel2Str"
        Me.Bevel2Str.Size = New System.Drawing.Size(35, 12)
        Me.Bevel2Str.TabIndex = 4
        Me.Bevel2Str.Text = "90°"
        '
        'Bevel2
        '
        Me.Bevel2.Location = New System.Drawing.Point(40, 57)
        Me.Bevel2.Name = "Bevel2"
        Me.Bevel2.Size = New System.Drawing.Size(60, 21)
        Me.Bevel2.TabIndex = 5
        '
        'Bevel3Str
        '
        Me.Bevel3Str.AutoSize = True
        Me.Bevel3Str.Location = New System.Drawing.Point(5, 87)
        Me.Bevel3Str.Name = "Bevel3Str"
        Me.Bevel3Str.Size = New System.Drawing.Size(35, 12)
        Me.Bevel3Str.TabIndex = 6
        Me.Bevel3Str.Text = "135°"
        '
        'Bevel3
        '
        Me.Bevel3.Location = New System.Drawing.Point(40, 84)
        Me.Bevel3.Name = "Bevel3"
        Me.Bevel3.Size = New System.Drawing.Size(60, 21)
        Me.Bevel3.TabIndex = 7
        '
        'Bevel4Str
        '
        Me.Bevel4Str.AutoSize = True
        Me.Bevel4Str.Location = New System.Drawing.Point(120, 6)
        Me.Bevel4Str.Name = "Bevel4Str"
        Me.Bevel4Str.Size = New System.Drawing.Size(35, 12)
        Me.Bevel4Str.TabIndex = 8
        Me.Bevel4Str.Text = "180°"
        '
        'Bevel4
        '
        Me.Bevel4.Location = New System.Drawing.Point(155, 3)
        Me.Bevel4.Name = "Bevel4"
        Me.Bevel4.Size = New System.Drawing.Size(60, 21)
        Me.Bevel4.TabIndex = 9
        '
        'Bevel5Str
        '
        Me.Bevel5Str.AutoSize = True
        Me.Bevel5Str.Location = New System.Drawing.Point(120, 33)
        Me.Bevel5Str.Name = "Bevel5Str"
        Me.Bevel5Str.Size = New System.Drawing.Size(35, 12)
        Me.Bevel5Str.TabIndex = 10
        Me.Bevel5Str.Text = "225°"
        '
        'Bevel5
        '
        Me.Bevel5.Location = New System.Drawing.Point(155, 30)
        Me.Bevel5.Name = "Bevel5"
        Me.Bevel5.Size = New System.Drawing.Size(60, 21)
        Me.Bevel5.TabIndex = 11
        '
        'Bevel6Str
        '
        Me.Bevel6Str.AutoSize = True
        Me.Bevel6Str.Location = New System.Drawing.Point(120, 60)
        Me.Bevel6Str.Name = "Bevel6Str"
        Me.Bevel6Str.Size = New System.Drawing.Size(35, 12)
        Me.Bevel6Str.TabIndex = 12
        Me.Bevel6Str.Text = "270°"
        '
        'Bevel6
        '
        Me.Bevel6.Location = New System.Drawing.Point(155, 57)
        Me.Bevel6.Name = "Bevel6"
        Me.Bevel6.Size = New System.Drawing.Size(60, 21)
        Me.Bevel6.TabIndex = 13
        '
        'Bevel7Str
        '
        Me.Bevel7Str.AutoSize = True
        Me.Bevel7Str.Location = New System.Drawing.Point(120, 87)
        Me.Bevel7Str.Name = "Bevel7Str"
        Me.Bevel7Str.Size = New System.Drawing.Size(35, 12)
        Me.Bevel7Str.TabIndex = 14
        Me.Bevel7Str.Text = "315°"
        '
        'Bevel7
        '
        Me.Bevel7.Location = New System.Drawing.Point(155, 84)
        Me.Bevel7.Name = "Bevel7"
        Me.Bevel7.Size = New System.Drawing.Size(60, 21)
        Me.Bevel7.TabIndex = 15
        '
        'DBType
        '
        Me.DBType.AutoSize = True
        Me.DBType.Location = New System.Drawing.Point(10, 151)
        Me.DBType.Name = "DBType"
        Me.DBType.Size = New System.Drawing.Size(150, 16)
        Me.DBType.TabIndex = 2
        Me.DBType.TabStop = True
        Me.DBType.Text = "Dynamic Bevel"
        Me.DBType.UseVisualStyleBackColor = True
        '
        'DBevel
        '
        Me.DBevel.Location = New System.Drawing.Point(175, 149)
        Me.DBevel.Name = "DBevel"
        Me.DBevel.Size = New System.Drawing.Size(60, 21)
        Me.DBevel.TabIndex = 3
        '
        'FBType
        '
        Me.FBType.AutoSize = True
        Me.FBType.Location = New System.Drawing.Point(10, 178)
        Me.FBType.Name = "FBType"
        Me.FBType.Size = New System.Drawing.Size(150, 16)
        Me.FBType.TabIndex = 4
        Me.FBType.TabStop = True
        Me.FBType.Text = "Fixation Bevel"
        Me.FBType.UseVisualStyleBackColor = True
        '
        'FBevel
        '
        Me.FBevel.Location = New System.Drawing.Point(175, 176)
        Me.FBevel.Name = "FBevel"
        Me.FBevel.Size = New System.Drawing.Size(60, 21)
        Me.FBevel.TabIndex = 5
        '
        'UnitStr
        '
        Me.UnitStr.AutoSize = True
        Me.UnitStr.Location = New System.Drawing.Point(10, 205)
        Me.UnitStr.Name = "UnitStr"
        Me.UnitStr.Size = New System.Drawing.Size(35, 12)
        Me.UnitStr.TabIndex = 6
        Me.UnitStr.Text = "(°)"
        '
        'BevelEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.BevelBox)
        Me.MaximumSize = New System.Drawing.Size(500, 450)
        Me.MinimumSize = New System.Drawing.Size(300, 250)
        Me.Name = "BevelEdit"
        Me.Size = New System.Drawing.Size(321, 262)
        Me.Bevel8PPanel.ResumeLayout(False)
        Me.Bevel8PPanel.PerformLayout()
        Me.BevelBox.ResumeLayout(False)
        Me.BevelBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BevelBox As System.Windows.Forms.GroupBox
    Friend WithEvents Bevel8PType As System.Windows.Forms.RadioButton
    Friend WithEvents Bevel8PPanel As System.Windows.Forms.Panel
    Friend WithEvents Bevel0Str As System.Windows.Forms.Label
    Friend WithEvents Bevel0 As System.Windows.Forms.TextBox
    Friend WithEvents Bevel1Str As System.Windows.Forms.Label
    Friend WithEvents Bevel1 As System.Windows.Forms.TextBox
    Friend WithEvents Bevel2Str As System.Windows.Forms.Label
    Friend WithEvents Bevel2 As System.Windows.Forms.TextBox
    Friend WithEvents Bevel3Str As System.Windows.Forms.Label
    Friend WithEvents Bevel3 As System.Windows.Forms.TextBox
    Friend WithEvents Bevel4Str As System.Windows.Forms.Label
    Friend WithEvents Bevel4 As System.Windows.Forms.TextBox
    Friend WithEvents Bevel5Str As System.Windows.Forms.Label
    Friend WithEvents Bevel5 As System.Windows.Forms.TextBox
    Friend WithEvents Bevel6Str As System.Windows.Forms.Label
    Friend WithEvents Bevel6 As System.Windows.Forms.TextBox
    Friend WithEvents Bevel7Str As System.Windows.Forms.Label
    Friend WithEvents Bevel7 As System.Windows.Forms.TextBox
    Friend WithEvents DBType As System.Windows.Forms.RadioButton
    Friend WithEvents DBevel As System.Windows.Forms.TextBox
    Friend WithEvents FBType As System.Windows.Forms.RadioButton
    Friend WithEvents FBevel As System.Windows.Forms.TextBox
    Friend WithEvents UnitStr As System.Windows.Forms.Label
End Class
