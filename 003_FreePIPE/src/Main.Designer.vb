<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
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
        Me.MainMenu = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewPipeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenPipeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.NestMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenNestMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.GcodeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MitreMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenualNestMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertTestMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MaterialsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PersonsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowPropertyMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.WindowMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpShowMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DogTestMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MainMenu.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu
        '
        Me.MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.ToolsMenu, Me.SetMenu, Me.ViewMenu, Me.WindowMenu, Me.HelpMenu})
        Me.MainMenu.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu.MdiWindowListItem = Me.WindowMenu
        Me.MainMenu.Name = "MainMenu"
        Me.MainMenu.Size = New System.Drawing.Size(1008, 24)
        Me.MainMenu.TabIndex = 0
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewPipeMenu, Me.OpenPipeMenu, Me.NestMenu, Me.OpenNestMenu, Me.GcodeMenu, Me.ExitMenu})
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Text = "File"
        '
        'NewPipeMenu
        '
        Me.NewPipeMenu.Name = "NewPipeMenu"
        Me.NewPipeMenu.Text = "New Pipe"
        '
        'OpenPipeMenu
        '
        Me.OpenPipeMenu.Name = "OpenPipeMenu"
        Me.OpenPipeMenu.Text = "Open Pipe"
        '
        'NestMenu
        '
        Me.NestMenu.Name = "NestMenu"
        Me.NestMenu.Text = "Nest"
        '
        'OpenNestMenu
        '
        Me.OpenNestMenu.Name = "OpenNestMenu"
        Me.OpenNestMenu.Text = "Open Nest"
        '
        'GcodeMenu
        '
        Me.GcodeMenu.Name = "GcodeMenu"
        Me.GcodeMenu.Text = "Gcode"
        '
        'ExitMenu
        '
        Me.ExitMenu.Name = "ExitMenu"
        Me.ExitMenu.Text = "Exit"
        '
        'ToolsMenu
        '
        Me.ToolsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MitreMenu, Me.MenualNestMenu, Me.InsertTestMenu})
        Me.ToolsMenu.Name = "ToolsMenu"
        Me.ToolsMenu.Text = "Tools"
        '
        'MitreMenu
        '
        Me.MitreMenu.Name = "MitreMenu"
        Me.MitreMenu.Text = "Mitre"
        '
        'MenualNestMenu
        '
        Me.MenualNestMenu.Name = "MenualNestMenu"
        Me.MenualNestMenu.Text = "Menual Nest"
        '
        'InsertTestMenu
        '
        Me.InsertTestMenu.Name = "InsertTestMenu"
        Me.InsertTestMenu.Text = "Insert Test"
        '
        'SetMenu
        '
        Me.SetMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SettingMenu, Me.MaterialsMenu, Me.PersonsMenu})
        Me.SetMenu.Name = "SetMenu"
        Me.SetMenu.Text = "Setting"
        '
        'SettingMenu
        '
        Me.SettingMenu.Name = "SettingMenu"
        Me.SettingMenu.Text = "Setting"
        '
        'MaterialsMenu
        '
        Me.MaterialsMenu.Name = "MaterialsMenu"
        Me.MaterialsMenu.Text = "Materials"
        '
        'PersonsMenu
        '
        Me.PersonsMenu.Name = "PersonsMenu"
        Me.PersonsMenu.Text = "Persons"
        '
        'ViewMenu
        '
        Me.ViewMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowPropertyMenu})
        Me.ViewMenu.Name = "ViewMenu"
        Me.ViewMenu.Text = "View"
        '
        'ShowPropertyMenu
        '
        Me.ShowPropertyMenu.CheckOnClick = True
        Me.ShowPropertyMenu.Name = "ShowPropertyMenu"
        Me.ShowPropertyMenu.Text = "Property"
        '
        'WindowMenu
        '
        Me.WindowMenu.Name = "WindowMenu"
        Me.WindowMenu.Text = "Window"
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpShowMenu, Me.DogTestMenu, Me.AboutMenu})
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Text = "Help"
        '
        'HelpShowMenu
        '
        Me.HelpShowMenu.Name = "HelpShowMenu"
        Me.HelpShowMenu.Text = "Help"
        '
        'DogTestMenu
        '
        Me.DogTestMenu.Name = "DogTestMenu"
        Me.DogTestMenu.Text = "Dog Test"
        '
        'AboutMenu
        '
        Me.AboutMenu.Name = "AboutMenu"
        Me.AboutMenu.Text = "About"
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 708)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(1008, 22)
        Me.StatusStrip.TabIndex = 1
        '
        'StatusLabel
        '
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Text = "Ready"
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.MainMenu)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MainMenu
        Me.Name = "Main"
        Me.Text = "FreePIPE"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MainMenu.ResumeLayout(False)
        Me.MainMenu.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewPipeMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenPipeMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NestMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenNestMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GcodeMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MitreMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenualNestMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertTestMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MaterialsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PersonsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowPropertyMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WindowMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpShowMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DogTestMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel As System.Windows.Forms.ToolStripStatusLabel
End Class
