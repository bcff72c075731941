Public Class NotchEdit
    ''' <summary>
    ''' Default shape that Load reads to fill the controls, so anything placed in NowShape must be
    ''' there before the form loads; each edit is then written back into this same object.
    ''' </summary>
    Public NowShape As New xNotch(114.3, 5, Math.PI / 2, 100, 10, DirectorType.ToStart)
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Setting DialogResult lets a modal caller tell OK from Cancel; Cancel does not undo
        ' values already copied into NowShape by the LostFocus handlers.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub NotchEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        SetLanguage()

        '初始化外径，并禁止编辑
        OutDiameter.Text = NowShape.OutDiameter.ToString
        OutDiameter.Enabled = False

        '初始化厚度，并禁止编辑
        Thickness.Text = NowShape.Thickness.ToString
        Thickness.Enabled = False

        '初始化开孔与起点之间距离列表
        DisWithSP.Items.Clear()
        ' Gives 100 preset distances, 50 through 5000, but the box also takes typed text, so
        ' DisWithStart is not limited to these.
        For NowDistance As Integer = 50 To 5000 Step 50
            DisWithSP.Items.Add(NowDistance)
        Next
        DisWithSP.Text = NowShape.DisWithStart.ToString

        '初始化与起始面的角度
        Rotation.Items.Clear()
        ' Both ends are included, so there are 33 entries: 0, 11.25, 22.5 … 360.
        For i As Double = 0 To 360 Step 11.25
            Rotation.Items.Add(i.ToString)
        Next i
        ' Rounding to 5 places trims floating-point tails from the converted angle, so the text
        ' matches the list's entry format where it can.
        Rotation.Text = Math.Round(Rtoa(NowShape.Rotation), 5).ToString

        '初始化开孔的宽度
        NotchWidth.Items.Clear()
        ' The range follows the current diameter; for 114.3 it runs 0 to 57.15 in steps of 0.5, so
        ' the last entry is 57 and there are 115 entries.
        For i As Double = 0 To NowShape.OutDiameter / 2 Step 0.5
            NotchWidth.Items.Add(i.ToString)
        Next i
        NotchWidth.Text = NowShape.Width.ToString

        '初始化方向信息
        Director.Items.Clear()
        ' Item order matters: index 0 means ToStart and index 1 means ToEnd, both here and in
        ' Director_SelectedIndexChanged.
        Director.Items.Add(MyLanguage.GetString(7, 2, 8))
        Director.Items.Add(MyLanguage.GetString(7, 2, 9))
        If NowShape.Director = DirectorType.ToStart Then
            ' Setting SelectedIndex raises SelectedIndexChanged, which writes the same direction
            ' back to NowShape.
            Director.SelectedIndex = 0
        Else
            Director.SelectedIndex = 1
        End If

        '初始化备注信息
        Note.Text = NowShape.Note

        '初始化坡口显示信息
        MyBevelPanel.NowBevel = NowShape.Bevel

    End Sub

    Private Sub SetLanguage()

        MyBevelPanel.SetLanguage()
        ' Every caption comes from string group (7, 2); indices 8 and 9 of that group are used for
        ' the Director items in Load.
        Me.Text = MyLanguage.GetString(7, 2, 0)
        BaseData.Text = MyLanguage.GetString(7, 2, 1)
        PipeOutDiameterStr.Text = MyLanguage.GetString(7, 2, 2)
        PipeThicknessStr.Text = MyLanguage.GetString(7, 2, 3)
        DisWithSPStr.Text = MyLanguage.GetString(7, 2, 4)
        RotationStr.Text = MyLanguage.GetString(7, 2, 5)
        WidthStr.Text = MyLanguage.GetString(7, 2, 6)
        DirectorStr.Text = MyLanguage.GetString(7, 2, 7)
        NoteStr.Text = MyLanguage.GetString(7, 2, 10)
        OK_Button.Text = MyLanguage.GetString(7, 2, 15)
        Cancel_Button.Text = MyLanguage.GetString(7, 2, 16)

    End Sub

    Private Sub OutDiameter_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles OutDiameter.KeyPress
        Dim ValidString As String
        ' Only digits, the decimal point and backspace get through, so a second point can still be
        ' typed; Val later reads only the leading number, e.g. "1.2.3" becomes 1.2.
        ValidString = "0123456789." & ChrW(&H8)
        If ValidString.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Thickness_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Thickness.KeyPress
        Dim ValidString As String
        ValidString = "0123456789." & ChrW(&H8)
        If ValidString.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    Private Sub DisWithSP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DisWithSP.KeyPress
        Dim ValidString As String
        ' A minus sign is also allowed here, unlike the diameter, thickness and width boxes.
        ValidString = "-0123456789." & ChrW(&H8)
        If ValidString.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Rotation_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Rotation.KeyPress
        Dim ValidString As String
        ValidString = "-0123456789." & ChrW(&H8)
        If ValidString.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    Private Sub NotchWidth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NotchWidth.KeyPress
        Dim ValidString As String
        ValidString = "0123456789." & ChrW(&H8)
        If ValidString.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    Private Sub OutDiameter_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles OutDiameter.LostFocus
        ' Each field is copied back only when its control loses focus; Val turns empty or
        ' non-numeric text into 0.
        NowShape.OutDiameter = Val(OutDiameter.Text)
    End Sub

    Private Sub Thickness_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Thickness.LostFocus
        NowShape.Thickness = Val(Thickness.Text)
    End Sub

    Private Sub DisWithSP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DisWithSP.LostFocus
        NowShape.DisWithStart = Val(DisWithSP.Text)
    End Sub

    Private Sub Rotation_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rotation.LostFocus
        ' The typed value is on the same scale as the Rotation list and goes through Ator before
        ' it is stored, the reverse of the Rtoa call in Load.
        NowShape.Rotation = Ator(Val(Rotation.Text))
    End Sub

    Private Sub NotchWidth_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotchWidth.LostFocus
        NowShape.Width = Val(NotchWidth.Text)
    End Sub

    Private Sub Director_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Director.SelectedIndexChanged
        ' Any index other than 1, including -1 when nothing is selected, is stored as ToStart.
        If Director.SelectedIndex = 1 Then
            NowShape.Director = DirectorType.ToEnd
        Else
            NowShape.Director = DirectorType.ToStart
        End If
    End Sub

    Private Sub Note_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Note.LostFocus
        NowShape.Note = Note.Text
    End Sub

    Private Sub MyBevelPanel_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBevelPanel.LostFocus
        ' The bevel is taken from the panel only when the panel as a whole loses focus.
        NowShape.Bevel = MyBevelPanel.NowBevel
    End Sub

    Private Sub MyBevelPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBevelPanel.Load

    End Sub
End Class
