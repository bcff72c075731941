''' <summary>
''' Modal dialog that edits one xThreeply held in NowShape. Load copies its values into the text and
''' combo boxes, and each field's LostFocus handler writes the parsed text straight back into
''' NowShape, so edits reach the object before OK or Cancel is pressed. KeyPress handlers filter
''' typed characters, and Val turns the text into numbers. Angle values pass through Rtoa for
''' display and through Ator when saved. The caller must assign NowShape before the form loads, and
''' afterwards reads DialogResult to decide whether to keep the edited shape.
''' </summary>
Public Class ThreeplyEdit
    ''' <summary>
    ''' Default shape, used if the caller assigns none; the last two arguments are 120 degrees
    ''' written in radians.
    ''' </summary>
    Public NowShape As New xThreeply(114.3, 5, Math.PI / 2, 0, 120 * Math.PI / 180, 120 * Math.PI / 180)
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Only sets the result; field values were already stored by the LostFocus handlers.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Cancel does not roll back NowShape: any field that has lost focus has already been
        ' written to it.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ThreeplyEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer, d As Double
        Dim NorStandPara As New ArrayList

        SetLanguage()
        OutDiameter.Text = NowShape.OutDiameter.ToString
        ' Diameter and wall thickness are shown but locked, so their KeyPress and LostFocus
        ' handlers do not fire while the boxes are disabled.
        OutDiameter.Enabled = False
        Thickness.Text = NowShape.Thickness.ToString
        Thickness.Enabled = False

        '计算管道与起点的距离
        DisWithSP.Items.Clear()
        ' Offers 100 preset distances, 50 through 5000; the combo stays editable, so the stored
        ' distance is shown even when it is not in the list.
        For i = 50 To 5000 Step 50
            DisWithSP.Items.Add(i)
        Next
        DisWithSP.Text = NowShape.DisWithStart.ToString
        '计算管道旋向
        Rotation.Items.Clear()
        ' Step 11.25 is exact in binary, so the loop reaches 360 without drift and yields 33
        ' entries, 0 through 360.
        For d = 0 To 2 * 180 Step 11.25
            Rotation.Items.Add(d.ToString)
        Next
        ' Shown in full degrees, so a stored 11.25 appears as 11.25.
        Rotation.Text = Rtoa(NowShape.Rotation).ToString

        '计算角度
        Angle.Items.Clear()
        ' The upper bound of 175 gives 30 entries, 30 through 175; the same list is built for
        ' Angle1 below.
        For i = 30 To 180 - 5 Step 5
            Angle.Items.Add(i.ToString)
        Next
        ' Rounded to whole degrees for display, so a value that Rtoa returns as 122.4 shows as
        ' 122; if the box then gains and loses focus, the rounded value is what gets stored.
        Angle.Text = Math.Round(Rtoa(NowShape.Ang)).ToString
        Angle1.Items.Clear()
        For i = 30 To 180 - 5 Step 5
            Angle1.Items.Add(i.ToString)
        Next
        Angle1.Text = Math.Round(Rtoa(NowShape.Ang1)).ToString


        Note.Text = NowShape.Note
        ' The panel receives the bevel here and hands it back only on its own LostFocus, below.
        MyBevelPanel.NowBevel = NowShape.Bevel
    End Sub

    Private Sub SetLanguage()
        ' Lets the bevel panel translate its own captions before this form's labels are set.
        MyBevelPanel.SetLanguage()

        ' Every caption comes from MyLanguage group 7, 6; the third argument picks the string.
        Me.Text = MyLanguage.GetString(7, 6, 0)
        Me.BaseData.Text = MyLanguage.GetString(7, 6, 1)
        Me.PipeOutDiameterStr.Text = MyLanguage.GetString(7, 6, 2)
        Me.PipeThicknessStr.Text = MyLanguage.GetString(7, 6, 3)
        Me.DisWithSPStr.Text = MyLanguage.GetString(7, 6, 4)
        Me.RotationStr.Text = MyLanguage.GetString(7, 6, 5)
        Me.AngleStr.Text = MyLanguage.GetString(7, 6, 6)
        Me.Angle1Str.Text = MyLanguage.GetString(7, 6, 7)
        Me.NoteStr.Text = MyLanguage.GetString(7, 6, 8)
        Me.OK_Button.Text = MyLanguage.GetString(7, 6, 10)
        Me.Cancel_Button.Text = MyLanguage.GetString(7, 6, 11)

    End Sub

    Private Sub MyBevelPanel_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBevelPanel.LostFocus
        NowShape.Bevel = MyBevelPanel.NowBevel
    End Sub

    Private Sub DisWithSP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DisWithSP.KeyPress
        ' Only digits, minus, point and backspace get through, and their order is not checked. Val
        ' in the LostFocus handler keeps the leading number, so "12.5.3" stores 12.5 and "1-2"
        ' stores 1.
        Dim ValidChars As String = "-0123456789." & ChrW(Keys.Back)
        If ValidChars.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub
    Private Sub DisWithSP_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisWithSP.LostFocus
        ' Val yields 0 for empty or non-numeric text, so clearing the box sets the distance to 0.
        NowShape.DisWithStart = Val(DisWithSP.Text)
    End Sub
    Private Sub OutDiameter_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles OutDiameter.KeyPress
        ' No minus sign is allowed here, unlike the distance and angle boxes, so these fields
        ' cannot be typed negative.
        Dim ValidChars As String = "0123456789." & ChrW(Keys.Back)

        If ValidChars.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Thickness_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Thickness.KeyPress
        Dim ValidChars As String = "0123456789." & ChrW(Keys.Back)

        If ValidChars.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Rotation_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Rotation.KeyPress
        Dim ValidChars As String = "-0123456789." & ChrW(Keys.Back)

        If ValidChars.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Angle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Angle.KeyPress
        Dim ValidChars As String = "-0123456789." & ChrW(Keys.Back)

        If ValidChars.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    Private Sub OutDiameter_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OutDiameter.LostFocus
        NowShape.OutDiameter = Val(OutDiameter.Text)
    End Sub

    Private Sub Thickness_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Thickness.LostFocus
        NowShape.Thickness = Val(Thickness.Text)
    End Sub

    Private Sub Rotation_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Rotation.LostFocus
        ' Text is converted with Ator before storing, the counterpart of the Rtoa call used when
        ' the form loads.
        NowShape.Rotation = Ator(Val(Rotation.Text))
    End Sub


    Private Sub Angle_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Angle.LostFocus
        NowShape.Ang = Ator(Val(Angle.Text))
    End Sub

    Private Sub Note_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Note.LostFocus
        ' The note is stored exactly as typed, with no character filtering.
        NowShape.Note = Note.Text
    End Sub

    Private Sub Angle1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Angle1.KeyPress
        Dim ValidChars As String = "-0123456789." & ChrW(Keys.Back)

        If ValidChars.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Angle1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Angle1.LostFocus
        ' Same save path as Angle, writing the second angle.
        NowShape.Ang1 = Ator(Val(Angle1.Text))
    End Sub


    Private Sub Thickness_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Thickness.SelectedIndexChanged

    End Sub
End Class
