''' <summary>
''' Shows the program name, its version and what it does.
''' </summary>
Public Class About

    Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = MyLanguage.GetString(13, 0, 0)
        ProductStr.Text = MyLanguage.GetString(13, 1, 0)
        VersionStr.Text = MyLanguage.GetString(13, 1, 1) & " " & My.Application.Info.Version.ToString
        DescriptionStr.Text = MyLanguage.GetString(13, 1, 2)
        OK_Button.Text = MyLanguage.GetString(13, 2, 0)
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.Close()
    End Sub
End Class
