''' <summary>
''' A dialog for editing one xTrevet held in NowShape. Load fills each combo box with preset choices
''' and then shows NowShape's current values. As the user types, each field's KeyPress handler
''' filters the keys it accepts. Its LostFocus handler parses the text with Val and writes it
''' straight into NowShape, so the object changes before OK or Cancel is pressed. Angles pass
''' through Rtoa for display and Ator when stored. After an angle is stored, the linked angle boxes
''' are re-read from NowShape.
''' </summary>
Public Class TrevetEdit
    ''' <summary>
    ''' Load reads every displayed value from this object, and the LostFocus handlers write into it.
    ''' The constructor arguments are only the starting values used when nothing else is assigned
    ''' before the form loads.
    ''' </summary>
    Public NowShape As New xTrevet(114.3, 5, Math.PI / 2, 0, 114.3, 5, 114.3, 5, Math.PI / 3, Math.PI / 2, 0, 0, 0)

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The edited values are already in NowShape by now, so OK only reports the result to the
        ' caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Edits that LostFocus handlers have already written into NowShape stay there; Cancel only
        ' changes the reported result.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub TrevetEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim tDiameters As New ArrayList
        Dim I As Double
        Dim J As Integer

        ' Captions are set first so the panel and labels are translated before values appear.
        SetLanguage()

        OutDiameter.Text = NowShape.OutDiameter.ToString
        ' These two boxes show the shape's size but are disabled, so the user cannot edit them
        ' here.
        OutDiameter.Enabled = False
        Thickness.Text = NowShape.Thickness.ToString
        Thickness.Enabled = False

        DisWithSP.Items.Clear()
        ' Offers 100 choices, from 50 to 5000 in steps of 50.
        For J = 50 To 5000 Step 50
            DisWithSP.Items.Add(J)
        Next
        ' Text is set after the list is filled, so a stored distance that is not one of the
        ' presets, such as 75, still shows.
        DisWithSP.Text = NowShape.DisWithStart.ToString

        Rotation.Items.Clear()
        For I = 0 To 360 Step 11.25
            Rotation.Items.Add(I.ToString)
        Next
        ' Fractional degrees are kept, so a rotation of 33.75 shows as "33.75", and leaving the
        ' box stores that value back.
        Rotation.Text = Rtoa(NowShape.Rotation).ToString

        Angle.Items.Clear()
        ' 16 choices, 0 to 75 in steps of 5; the same list is built for Angle1 and Angle2.
        For J = 0 To 75 Step 5
            Angle.Items.Add(J.ToString)
        Next
        ' The shown angle is rounded to a whole number, and leaving the box stores that rounded
        ' value. For example, a value of 33.4 after Rtoa appears as 33 and is written back as
        ' Ator(33).
        Angle.Text = Math.Round(Rtoa(NowShape.Ang)).ToString

        Angle1.Items.Clear()
        For J = 0 To 75 Step 5
            Angle1.Items.Add(J.ToString)
        Next
        Angle1.Text = Math.Round(Rtoa(NowShape.Ang1)).ToString

        Angle2.Items.Clear()
        For J = 0 To 75 Step 5
            Angle2.Items.Add(J.ToString)
        Next
        Angle2.Text = Math.Round(Rtoa(NowShape.Ang2)).ToString

        ' Only sizes at least as large as the shape's own diameter are offered. With the default
        ' 114.3, any listed size below 114.3 is left out of both pipe lists.
        tDiameters = GetOutDiameters()
        MainPipe_OD.Items.Clear()
        SubPipe_OD.Items.Clear()
        For Each XX As String In tDiameters
            If Val(XX) >= NowShape.OutDiameter Then
                MainPipe_OD.Items.Add(XX)
                SubPipe_OD.Items.Add(XX)
            End If
        Next
        ' Set after filtering, so a stored diameter outside the filtered list still appears as
        ' text.
        MainPipe_OD.Text = NowShape.MainPipe_OD.ToString
        SubPipe_OD.Text = NowShape.SubPipe1_OD.ToString

        ' The same list variable is reused for thicknesses, which are all offered without
        ' filtering.
        tDiameters = GetPipeThicknesss()
        MainPipe_T.Items.Clear()
        SubPipe_T.Items.Clear()
        For Each XX As String In tDiameters
            MainPipe_T.Items.Add(XX)
            SubPipe_T.Items.Add(XX)
        Next
        MainPipe_T.Text = NowShape.MainPipe_T.ToString
        SubPipe_T.Text = NowShape.SubPipe1_T.ToString

        Note.Text = NowShape.Note

        ' The bevel goes to the panel here and comes back only through the panel's LostFocus
        ' handler.
        MyBevelPanel.NowBevel = NowShape.Bevel
    End Sub

    Private Sub SetLanguage()
        MyBevelPanel.SetLanguage()
        'Control
        Me.Text = MyLanguage.GetString(7, 7, 0)
        BaseData.Text = MyLanguage.GetString(7, 7, 1)
        PipeOutDiameterStr.Text = MyLanguage.GetString(7, 7, 2)
        PipeThicknessStr.Text = MyLanguage.GetString(7, 7, 3)
        DisWithSPStr.Text = MyLanguage.GetString(7, 7, 4)
        RotationStr.Text = MyLanguage.GetString(7, 7, 5)
        AngleStr.Text = MyLanguage.GetString(7, 7, 6)
        Angle1Str.Text = MyLanguage.GetString(7, 7, 7)
        Angle2Str.Text = MyLanguage.GetString(7, 7, 8)
        MainPipe_ODStr.Text = MyLanguage.GetString(7, 7, 9)
        MainPipe_TStr.Text = MyLanguage.GetString(7, 7, 10)
        SubPipe_ODStr.Text = MyLanguage.GetString(7, 7, 11)
        SubPipe_TStr.Text = MyLanguage.GetString(7, 7, 12)
        NoteStr.Text = MyLanguage.GetString(7, 7, 13)

        OK_Button.Text = MyLanguage.GetString(7, 7, 20)
        Cancel_Button.Text = MyLanguage.GetString(7, 7, 21)
    End Sub

    Private Sub OutDiameter_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles OutDiameter.KeyPress
        ' Only digits, the decimal point and backspace (Chr(8)) pass, so no minus sign can be
        ' typed. Several points can still be entered, and Val then stops at the second one, so
        ' "1.2.3" becomes 1.2.
        Dim ValidChars As String = "0123456789." & Chr(8)
        If ValidChars.IndexOf(e.KeyChar) = -1 Then e.Handled = True
    End Sub

    Private Sub OutDiameter_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles OutDiameter.LostFocus
        ' Val gives 0 for empty or non-numeric text, so clearing the box stores 0.
        NowShape.OutDiameter = Val(OutDiameter.Text)
    End Sub

    Private Sub Thickness_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Thickness.KeyPress
        Dim ValidChars As String = "0123456789." & Chr(8)
        If ValidChars.IndexOf(e.KeyChar) = -1 Then e.Handled = True
    End Sub

    Private Sub Thickness_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Thickness.LostFocus
        NowShape.Thickness = Val(Thickness.Text)
    End Sub

    Private Sub DisWithSP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DisWithSP.KeyPress
        ' The minus sign is allowed here, as it is for Rotation and Angle2, so negative distances
        ' can be entered.
        Dim ValidChars As String = "-0123456789." & Chr(8)
        If ValidChars.IndexOf(e.KeyChar) = -1 Then e.Handled = True
    End Sub

    Private Sub DisWithSP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DisWithSP.LostFocus
        NowShape.DisWithStart = Val(DisWithSP.Text)
    End Sub

    Private Sub Rotation_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Rotation.KeyPress
        Dim ValidChars As String = "-0123456789." & Chr(8)
        If ValidChars.IndexOf(e.KeyChar) = -1 Then e.Handled = True
    End Sub

    Private Sub Rotation_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rotation.LostFocus
        ' The box holds degrees as typed, including fractions; Ator is applied before storing.
        NowShape.Rotation = Ator(Val(Rotation.Text))
    End Sub

    Private Sub Angle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Angle.KeyPress
        Dim ValidChars As String = "0123456789." & Chr(8)
        If ValidChars.IndexOf(e.KeyChar) = -1 Then e.Handled = True
    End Sub

    Private Sub Angle_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Angle.LostFocus
        NowShape.Ang = Ator(Val(Angle.Text))
        ' Angle1 is re-read from NowShape after Ang is set, so any change the shape makes to Ang1
        ' shows at once.
        Angle1.Text = Math.Round(Rtoa(NowShape.Ang1)).ToString
    End Sub

    Private Sub MainPipe_OD_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MainPipe_OD.KeyPress
        Dim ValidChars As String = "0123456789." & Chr(8)
        If ValidChars.IndexOf(e.KeyChar) = -1 Then e.Handled = True
    End Sub

    Private Sub MainPipe_OD_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MainPipe_OD.LostFocus
        NowShape.MainPipe_OD = Val(MainPipe_OD.Text)
    End Sub

    Private Sub MainPipe_T_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MainPipe_T.KeyPress
        Dim ValidChars As String = "0123456789." & Chr(8)
        If ValidChars.IndexOf(e.KeyChar) = -1 Then e.Handled = True
    End Sub

    Private Sub MainPipe_T_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MainPipe_T.LostFocus
        NowShape.MainPipe_T = Val(MainPipe_T.Text)
    End Sub

    ''' <summary>
    ''' Stored on every keystroke rather than on LostFocus.
    ''' </summary>
    Private Sub Note_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Note.TextChanged
        NowShape.Note = Note.Text
    End Sub

    Private Sub MyBevelPanel_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBevelPanel.LostFocus
        NowShape.Bevel = MyBevelPanel.NowBevel
    End Sub

    Private Sub Angle1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Angle1.KeyPress
        Dim ValidChars As String = "0123456789." & Chr(8)
        If ValidChars.IndexOf(e.KeyChar) = -1 Then e.Handled = True
    End Sub

    Private Sub Angle1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Angle1.LostFocus
        ' Angle is then refreshed from NowShape, mirroring the Angle handler.
        NowShape.Ang1 = Ator(Val(Angle1.Text))
        Angle.Text = Math.Round(Rtoa(NowShape.Ang)).ToString
    End Sub

    Private Sub Angle2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Angle2.KeyPress
        Dim ValidChars As String = "-0123456789." & Chr(8)
        If ValidChars.IndexOf(e.KeyChar) = -1 Then e.Handled = True
    End Sub

    Private Sub Angle2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Angle2.LostFocus
        ' Setting Ang2 refreshes both other angle boxes, because either may change in NowShape.
        NowShape.Ang2 = Ator(Val(Angle2.Text))
        Angle.Text = Math.Round(Rtoa(NowShape.Ang)).ToString
        Angle1.Text = Math.Round(Rtoa(NowShape.Ang1)).ToString
    End Sub

    Private Sub SubPipe_OD_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SubPipe_OD.KeyPress
        Dim ValidChars As String = "0123456789." & Chr(8)
        If ValidChars.IndexOf(e.KeyChar) = -1 Then e.Handled = True
    End Sub

    Private Sub SubPipe_OD_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles SubPipe_OD.LostFocus
        ' This single box edits the shape's SubPipe1 values.
        NowShape.SubPipe1_OD = Val(SubPipe_OD.Text)
    End Sub

    Private Sub SubPipe_T_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SubPipe_T.KeyPress
        Dim ValidChars As String = "0123456789." & Chr(8)
        If ValidChars.IndexOf(e.KeyChar) = -1 Then e.Handled = True
    End Sub

    Private Sub SubPipe_T_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles SubPipe_T.LostFocus
        NowShape.SubPipe1_T = Val(SubPipe_T.Text)
    End Sub

    Private Sub Angle2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Angle2.SelectedIndexChanged

    End Sub
End Class
