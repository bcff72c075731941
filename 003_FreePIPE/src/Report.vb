''' <summary>
''' Shows the G-code report lines in Strs and saves them under SaveName.
''' </summary>
Public Class Report
    Public Strs As New ArrayList
    Public SaveName As String = "Report"

    Private Sub Report_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = MyLanguage.GetString(10, 14, 0)
        Save_Button.Text = MyLanguage.GetString(10, 14, 1)
        Close_Button.Text = MyLanguage.GetString(10, 14, 2)
        Dim Lines As New ArrayList
        For Each s As Object In Strs
            Lines.Add(CStr(s))
        Next
        ReportBox.Lines = CType(Lines.ToArray(GetType(String)), String())
    End Sub

    Private Sub Save_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Save_Button.Click
        Dim sf As New SaveFileDialog
        sf.Title = MyLanguage.GetString(10, 14, 3)
        sf.Filter = MyLanguage.GetString(10, 14, 4)
        sf.FileName = SaveName
        If MySet.GcodeNormalSavePath <> "" Then sf.InitialDirectory = MySet.GcodeNormalSavePath
        If sf.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            WriteFile(Strs, sf.FileName)
        End If
    End Sub

    Private Sub Close_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Close_Button.Click
        Me.Close()
    End Sub
End Class
