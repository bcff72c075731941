<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class About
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
        Me.ProductStr = New System.Windows.Forms.Label()
        Me.VersionStr = New System.Windows.Forms.Label()
        Me.DescriptionStr = New System.Windows.Forms.Label()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ProductStr
        '
        Me.ProductStr.AutoSize = True
        Me.ProductStr.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ProductStr.Location = New System.Drawing.Point(12, 12)
        Me.ProductStr.Name = "ProductStr"
        Me.ProductStr.Size = New System.Drawing.Size(80, 16)
        Me.ProductStr.TabIndex = 0
        Me.ProductStr.Text = "FreePIPE"
        '
        'VersionStr
        '
        Me.VersionStr.AutoSize = True
        Me.VersionStr.Location = New System.Drawing.Point(12, 40)
        Me.VersionStr.Name = "VersionStr"
        Me.VersionStr.Size = New System.Drawing.Size(50, 12)
        Me.VersionStr.TabIndex = 1
        Me.VersionStr.Text = "Version"
        '
        'DescriptionStr
        '
        Me.DescriptionStr.Location = New System.Drawing.Point(12, 62)
        Me.DescriptionStr.Name = "DescriptionStr"
        Me.DescriptionStr.Size = New System.Drawing.Size(296, 48)
        Me.DescriptionStr.TabIndex = 2
        Me.DescriptionStr.Text = "Description"
        '
        'OK_Button
        '
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK_Button.Location = New System.Drawing.Point(233, 118)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(75, 23)
        Me.OK_Button.TabIndex = 3
        Me.OK_Button.Text = "OK"
        '
        'About
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.OK_Button
        Me.ClientSize = New System.Drawing.Size(320, 153)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.DescriptionStr)
        Me.Controls.Add(Me.VersionStr)
        Me.Controls.Add(Me.ProductStr)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "About"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProductStr As System.Windows.Forms.Label
    Friend WithEvents VersionStr As System.Windows.Forms.Label
    Friend WithEvents DescriptionStr As System.Windows.Forms.Label
    Friend WithEvents OK_Button As System.Windows.Forms.Button
End Class
