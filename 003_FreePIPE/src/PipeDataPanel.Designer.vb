<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PipeDataPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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
        Me.PipeDataStr = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.PipeNameStr = New System.Windows.Forms.Label()
        Me.OutDiameterStr = New System.Windows.Forms.Label()
        Me.ThicknessStr = New System.Windows.Forms.Label()
        Me.InDiameterStr = New System.Windows.Forms.Label()
        Me.GradeStr = New System.Windows.Forms.Label()
        Me.MaterialStr = New System.Windows.Forms.Label()
        Me.NoteStr = New System.Windows.Forms.Label()
        Me.PipeName = New System.Windows.Forms.ComboBox()
        Me.OutDiameter = New System.Windows.Forms.ComboBox()
        Me.Thickness = New System.Windows.Forms.ComboBox()
        Me.InDiameter = New System.Windows.Forms.ComboBox()
        Me.Grade = New System.Windows.Forms.ComboBox()
        Me.Material = New System.Windows.Forms.ComboBox()
        Me.Note = New System.Windows.Forms.TextBox()
        Me.QtyStr = New System.Windows.Forms.Label()
        Me.Qty = New System.Windows.Forms.ComboBox()
        Me.LengthStr = New System.Windows.Forms.Label()
        Me.Length = New System.Windows.Forms.ComboBox()
        Me.PipeDataStr.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'PipeDataStr
        '
        Me.PipeDataStr.Controls.Add(Me.TableLayoutPanel3)
        Me.PipeDataStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PipeDataStr.Location = New System.Drawing.Point(0, 0)
        Me.PipeDataStr.Name = "PipeDataStr"
        Me.PipeDataStr.Size = New System.Drawing.Size(220, 248)
        Me.PipeDataStr.TabIndex = 2
        Me.PipeDataStr.TabStop = False
        Me.PipeDataStr.Text = "PipeData"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.PipeNameStr, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.OutDiameterStr, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.ThicknessStr, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.InDiameterStr, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.GradeStr, 0, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.MaterialStr, 0, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.NoteStr, 0, 8)
        Me.TableLayoutPanel3.Controls.Add(Me.PipeName, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.OutDiameter, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Thickness, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.InDiameter, 1, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Grade, 1, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.Material, 1, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.Note, 1, 8)
        Me.TableLayoutPanel3.Controls.Add(Me.QtyStr, 0, 7)
        Me.TableLayoutPanel3.Controls.Add(Me.Qty, 1, 7)
        Me.TableLayoutPanel3.Controls.Add(Me.LengthStr, 0, 6)
        Me.TableLayoutPanel3.Controls.Add(Me.Length, 1, 6)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 9
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.13573!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.13573!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.13573!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.13573!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.13833!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.13573!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.91314!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.13196!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.13795!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(214, 228)
        Me.TableLayoutPanel3.TabIndex = 1
        '
        'PipeNameStr
        '
        Me.PipeNameStr.AutoSize = True
        Me.PipeNameStr.Location = New System.Drawing.Point(3, 0)
        Me.PipeNameStr.Name = "PipeNameStr"
        Me.PipeNameStr.Size = New System.Drawing.Size(29, 12)
        Me.PipeNameStr.TabIndex = 0
        Me.PipeNameStr.Text = "Name"
        '
        'OutDiameterStr
        '
        Me.OutDiameterStr.AutoSize = True
        Me.OutDiameterStr.Location = New System.Drawing.Point(3, 25)
        Me.OutDiameterStr.Name = "OutDiameterStr"
        Me.OutDiameterStr.Size = New System.Drawing.Size(71, 12)
        Me.OutDiameterStr.TabIndex = 1
        Me.OutDiameterStr.Text = "OutDiameter"
        '
        'ThicknessStr
        '
        Me.ThicknessStr.AutoSize = True
        Me.ThicknessStr.Location = New System.Drawing.Point(3, 50)
        Me.ThicknessStr.Name = "ThicknessStr"
        Me.ThicknessStr.Size = New System.Drawing.Size(59, 12)
        Me.ThicknessStr.TabIndex = 2
        Me.ThicknessStr.Text = "Thickness"
        '
        'InDiameterStr
        '
        Me.InDiameterStr.AutoSize = True
        Me.InDiameterStr.Location = New System.Drawing.Point(3, 75)
        Me.InDiameterStr.Name = "InDiameterStr"
        Me.InDiameterStr.Size = New System.Drawing.Size(65, 12)
        Me.InDiameterStr.TabIndex = 3
        Me.InDiameterStr.Text = "InDiameter"
        '
        'GradeStr
        '
        Me.GradeStr.AutoSize = True
        Me.GradeStr.Location = New System.Drawing.Point(3, 100)
        Me.GradeStr.Name = "GradeStr"
        Me.GradeStr.Size = New System.Drawing.Size(35, 12)
        Me.GradeStr.TabIndex = 4
        Me.GradeStr.Text = "Grade"
        '
        'MaterialStr
        '
        Me.MaterialStr.AutoSize = True
        Me.MaterialStr.Location = New System.Drawing.Point(3, 125)
        Me.MaterialStr.Name = "MaterialStr"
        Me.MaterialStr.Size = New System.Drawing.Size(53, 12)
        Me.MaterialStr.TabIndex = 5
        Me.MaterialStr.Text = "Material"
        '
        'NoteStr
        '
        Me.NoteStr.AutoSize = True
        Me.NoteStr.Location = New System.Drawing.Point(3, 199)
        Me.NoteStr.Name = "NoteStr"
        Me.NoteStr.Size = New System.Drawing.Size(29, 12)
        Me.NoteStr.TabIndex = 6
        Me.NoteStr.Text = "Note"
        '
        'PipeName
        '
        Me.PipeName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PipeName.FormattingEnabled = True
        Me.PipeName.Location = New System.Drawing.Point(103, 3)
        Me.PipeName.Name = "PipeName"
        Me.PipeName.Size = New System.Drawing.Size(108, 20)
        Me.PipeName.TabIndex = 7
        '
        'OutDiameter
        '
        Me.OutDiameter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OutDiameter.FormattingEnabled = True
        Me.OutDiameter.Location = New System.Drawing.Point(103, 28)
        Me.OutDiameter.Name = "OutDiameter"
        Me.OutDiameter.Size = New System.Drawing.Size(108, 20)
        Me.OutDiameter.TabIndex = 8
        '
        'Thickness
        '
        Me.Thickness.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Thickness.FormattingEnabled = True
        Me.Thickness.Location = New System.Drawing.Point(103, 53)
        Me.Thickness.Name = "Thickness"
        Me.Thickness.Size = New System.Drawing.Size(108, 20)
        Me.Thickness.TabIndex = 9
        '
        'InDiameter
        '
        Me.InDiameter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InDiameter.Enabled = False
        Me.InDiameter.FormattingEnabled = True
        Me.InDiameter.Location = New System.Drawing.Point(103, 78)
        Me.InDiameter.Name = "InDiameter"
        Me.InDiameter.Size = New System.Drawing.Size(108, 20)
        Me.InDiameter.TabIndex = 10
        '
        'Grade
        '
        Me.Grade.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Grade.FormattingEnabled = True
        Me.Grade.Location = New System.Drawing.Point(103, 103)
        Me.Grade.Name = "Grade"
        Me.Grade.Size = New System.Drawing.Size(108, 20)
        Me.Grade.TabIndex = 11
        '
        'Material
        '
        Me.Material.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Material.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Material.FormattingEnabled = True
        Me.Material.Location = New System.Drawing.Point(103, 128)
        Me.Material.Name = "Material"
        Me.Material.Size = New System.Drawing.Size(108, 20)
        Me.Material.TabIndex = 12
        '
        'Note
        '
        Me.Note.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Note.Location = New System.Drawing.Point(103, 202)
        Me.Note.Name = "Note"
        Me.Note.Size = New System.Drawing.Size(108, 21)
        Me.Note.TabIndex = 13
        '
        'QtyStr
        '
        Me.QtyStr.AutoSize = True
        Me.QtyStr.Location = New System.Drawing.Point(3, 174)
        Me.QtyStr.Name = "QtyStr"
        Me.QtyStr.Size = New System.Drawing.Size(53, 12)
        Me.QtyStr.TabIndex = 14
        Me.QtyStr.Text = "Quantity"
        '
        'Qty
        '
        Me.Qty.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Qty.FormattingEnabled = True
        Me.Qty.Location = New System.Drawing.Point(103, 177)
        Me.Qty.Name = "Qty"
        Me.Qty.Size = New System.Drawing.Size(108, 20)
        Me.Qty.TabIndex = 15
        '
        'LengthStr
        '
        Me.LengthStr.AutoSize = True
        Me.LengthStr.Location = New System.Drawing.Point(3, 150)
        Me.LengthStr.Name = "LengthStr"
        Me.LengthStr.Size = New System.Drawing.Size(41, 12)
        Me.LengthStr.TabIndex = 16
        Me.LengthStr.Text = "Length"
        '
        'Length
        '
        Me.Length.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Length.FormattingEnabled = True
        Me.Length.Location = New System.Drawing.Point(103, 153)
        Me.Length.Name = "Length"
        Me.Length.Size = New System.Drawing.Size(108, 20)
        Me.Length.TabIndex = 17
        '
        'PipeDataPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PipeDataStr)
        Me.Name = "PipeDataPanel"
        Me.Size = New System.Drawing.Size(220, 248)
        Me.PipeDataStr.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PipeDataStr As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PipeNameStr As System.Windows.Forms.Label
    Friend WithEvents OutDiameterStr As System.Windows.Forms.Label
    Friend WithEvents ThicknessStr As System.Windows.Forms.Label
    Friend WithEvents InDiameterStr As System.Windows.Forms.Label
    Friend WithEvents GradeStr As System.Windows.Forms.Label
    Friend WithEvents MaterialStr As System.Windows.Forms.Label
    Friend WithEvents NoteStr As System.Windows.Forms.Label
    Friend WithEvents PipeName As System.Windows.Forms.ComboBox
    Friend WithEvents OutDiameter As System.Windows.Forms.ComboBox
    Friend WithEvents Thickness As System.Windows.Forms.ComboBox
    Friend WithEvents InDiameter As System.Windows.Forms.ComboBox
    Friend WithEvents Grade As System.Windows.Forms.ComboBox
    Friend WithEvents Material As System.Windows.Forms.ComboBox
    Friend WithEvents Note As System.Windows.Forms.TextBox
    Friend WithEvents QtyStr As System.Windows.Forms.Label
    Friend WithEvents Qty As System.Windows.Forms.ComboBox
    Friend WithEvents LengthStr As System.Windows.Forms.Label
    Friend WithEvents Length As System.Windows.Forms.ComboBox

End Class
