''' <summary>
''' Dialog for choosing a work type (Pipe, Nest or Gcode) and an operator name. On load it fills the
''' name list from General.Persons, sets translated captions and shows the help text for the checked
''' option; each option's CheckedChanged handler refreshes that help text. OK copies the chosen
''' option into MySelect and the name text into Worker, then closes with DialogResult.OK. Cancel
''' leaves MySelect unchanged. Callers read MySelect and Worker once the dialog returns.
''' </summary>
Public Class Login

    Public MySelect As String = "Pipe"
    Public Worker As String = "Operator"

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' If no option is checked, MySelect keeps its earlier value, which is "Pipe" unless it was
        ' set before.
        If (Me.Pipe.Checked) Then
            MySelect = "Pipe"
        ElseIf (Me.Nest.Checked) Then
            MySelect = "Nest"
        ElseIf (Me.Gcode.Checked) Then
            MySelect = "Gcode"
        End If
        ' The operator shown is the one picked, even if the box was never entered.
        Me.Worker = Me.UserName.Text

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Login_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.UserName.Items.Clear()
        For Each p As xPerson In General.Persons
            Me.UserName.Items.Add(p.Name)
        Next
        ' This needs at least one person in General.Persons; on an empty list, setting index 0
        ' throws.
        Me.UserName.SelectedIndex = 0

        SetLanguage()

        ShowMsgInHelpBox()
    End Sub

    Private Sub SetLanguage()
        ' All captions come from group 5. The second index follows the form's sections: 1 is the
        ' type choice, 2 the user name, 3 the buttons.
        Me.Text = General.MyLanguage.GetString(5, 0, 0)   'FormTitle
        Me.NewType.Text = General.MyLanguage.GetString(5, 1, 0)  'NewType
        Me.Pipe.Text = General.MyLanguage.GetString(5, 1, 1)  'Pipe
        Me.Nest.Text = General.MyLanguage.GetString(5, 1, 3)  'Nest
        Me.Gcode.Text = General.MyLanguage.GetString(5, 1, 5)  'GCODE

        Me.UserNameBox.Text = General.MyLanguage.GetString(5, 2, 0)  'Username
        Me.UserNameStr.Text = General.MyLanguage.GetString(5, 2, 1)  'Username:
        Me.OK_Button.Text = General.MyLanguage.GetString(5, 3, 1)  'OK
        Me.Cancel_Button.Text = General.MyLanguage.GetString(5, 3, 2)  'Cancel
    End Sub

    Private Sub UserName_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserName.LostFocus
        ' Worker changes when the combo box loses focus; OK reads the box again.
        Me.Worker = Me.UserName.Text
    End Sub

    Private Sub Pipe_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Pipe.CheckedChanged
        ShowMsgInHelpBox()
    End Sub

    ''' <summary>
    ''' Each option's help text sits one index after its caption: Pipe is 1 and 2, Nest 3 and 4,
    ''' Gcode 5 and 6. If no option is checked, HelpBox keeps its old text.
    ''' </summary>
    Private Sub ShowMsgInHelpBox()
        If (Me.Pipe.Checked) Then
            Me.HelpBox.Text = General.MyLanguage.GetString(5, 1, 2)  'PIPE-HELP
        ElseIf (Me.Nest.Checked) Then
            Me.HelpBox.Text = General.MyLanguage.GetString(5, 1, 4)  'NEST-HELP
        ElseIf (Me.Gcode.Checked) Then
            Me.HelpBox.Text = General.MyLanguage.GetString(5, 1, 6)  'GCODE-HELP
        End If
    End Sub

    Private Sub Nest_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nest.CheckedChanged
        ShowMsgInHelpBox()
    End Sub

    Private Sub Gcode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Gcode.CheckedChanged
        ShowMsgInHelpBox()
    End Sub
End Class
