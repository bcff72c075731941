''' <summary>
''' A dialog for choosing how a polyline is treated (closed, marker or kerf) that shows a
''' caller-supplied preview image and returns the choice through DialogResult. The caller sets Img
''' before showing the form, and loading localizes all texts and displays the image zoomed. Checking
''' a line-type option shows or hides the Kerf group and the Reverse option to match it.
''' </summary>
Public Class PolyLineSetting
    ''' <summary>
    ''' Assign before the form loads, because Load copies it into the preview once and a later
    ''' reassignment is not displayed.
    ''' </summary>
    Public Img As Bitmap

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub SetClosed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetClosed.CheckedChanged
        ' Only the newly checked option acts, so each handler sets both Kerf and Reverse
        ' visibility itself.
        If SetClosed.Checked = True Then
            Kerf.Visible = False
            Reverse.Visible = False
        End If
    End Sub

    Private Sub SetMarker_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetMarker.CheckedChanged
        If SetMarker.Checked = True Then
            Kerf.Visible = False
            Reverse.Visible = True
        End If
    End Sub

    Private Sub SetKerf_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetKerf.CheckedChanged
        If SetKerf.Checked = True Then
            Kerf.Visible = True
            Reverse.Visible = True
        End If
    End Sub

    Private Sub PolyLineSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetLanguage()
        ObjectShow.Image = Img
        ObjectShow.SizeMode = PictureBoxSizeMode.Zoom
    End Sub

    Public Sub SetLanguage()
        ' Every caption uses index 12, with the second index naming the group and a third index of
        ' 0 for the group's own title.
        Me.Text = MyLanguage.GetString(12, 0, 0)
        'LineType Group
        LineType.Text = MyLanguage.GetString(12, 1, 0)
        SetClosed.Text = MyLanguage.GetString(12, 1, 1)
        SetMarker.Text = MyLanguage.GetString(12, 1, 2)
        SetKerf.Text = MyLanguage.GetString(12, 1, 3)
        'ReverseItem
        Reverse.Text = MyLanguage.GetString(12, 2, 0)
        'Kerf Group
        Kerf.Text = MyLanguage.GetString(12, 3, 0)
        KerfLeft.Text = MyLanguage.GetString(12, 3, 1)
        KerfRight.Text = MyLanguage.GetString(12, 3, 2)
        KerfOff.Text = MyLanguage.GetString(12, 3, 3)
        '确定 取消
        OK_Button.Text = MyLanguage.GetString(12, 4, 1)
        Cancel_Button.Text = MyLanguage.GetString(12, 4, 2)
    End Sub
End Class
