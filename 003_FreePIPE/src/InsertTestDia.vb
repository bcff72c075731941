''' <summary>
''' A dialog for editing a rotation, a distance and a reverse flag through its public fields. Load
''' copies the fields into the controls, and each control writes its value back as it changes or
''' loses focus.
''' </summary>
Public Class InsertTestDia
    ''' <summary>
    ''' Set these before the dialog loads, because Load reads them only once.
    ''' </summary>
    Public Rotation As Double = 0, Distance As Double = 0, Rev As Boolean = False
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Cancel does not undo values already written back when a box lost focus.
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub InsertTestDia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Rotation is kept in radians and the box shows degrees, as Rot_LostFocus reads them.
        Rot.Text = General.Rtoa(Rotation).ToString
        Dis.Text = Distance.ToString
        Reverse.Checked = Rev
    End Sub

    Private Sub Dis_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dis.LostFocus
        ' Val reads only the leading number, so "12abc" gives 12 and text with no number gives 0.
        Distance = Val(Dis.Text)
    End Sub

    Private Sub Dis_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dis.SelectedIndexChanged

    End Sub

    Private Sub Rot_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rot.LostFocus
        ' The typed degrees pass through Val and are converted back to radians.
        Rotation = General.Ator(Val(Rot.Text))
    End Sub

    Private Sub Rot_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rot.SelectedIndexChanged

    End Sub

    Private Sub Reverse_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Reverse.CheckedChanged
        Rev = Reverse.Checked
    End Sub
End Class
