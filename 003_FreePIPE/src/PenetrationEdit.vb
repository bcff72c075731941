''' <summary>
''' A dialog that edits the penetration shape held in NowShape. On load, each field of NowShape is
''' copied into a control, and the dropdowns are filled with preset choices. Each control writes its
''' value back into NowShape as soon as the user leaves it; the cut type does so on selection and
''' the note on every change. OK and Cancel only set DialogResult and close the form, so edits
''' already sit in NowShape whichever button is pressed. A caller that supplies its own shape must
''' assign NowShape before the form loads, because Load reads from it.
''' </summary>
Public Class PenetrationEdit
    ''' <summary>
    ''' This is the default shape, used only when no caller replaces it before Load. Angle values
    ''' are held in the unit that Rtoa converts for display, and General.Ator converts back.
    ''' </summary>
    Public NowShape As New xPenetration(114.3, 5, Math.PI / 2, 200, PenetrationType.Sit, 114.3, 5, Math.PI / 2, 0)

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Setting DialogResult before Close makes ShowDialog return OK to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Cancel only reports the result; it does not undo values the LostFocus handlers have
        ' already written into NowShape.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub PenetrationEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim Dis As Integer
        Dim tpstr As String
        Dim ODList, TList As New ArrayList


        ' Captions are set first, so the form is labelled before any values are filled in.
        SetLanguage()

        OutDiameter.Text = NowShape.OutDiameter.ToString
        ' Both fields are shown read-only, yet their LostFocus handlers still re-parse the
        ' displayed text into NowShape.
        OutDiameter.Enabled = False
        Thickness.Text = NowShape.Thickness.ToString
        Thickness.Enabled = False

        DisWithSP.Items.Clear()
        ' This fills 100 presets (50, 100, … 5000); the box still accepts any typed value.
        For Dis = 50 To 5000 Step 50
            DisWithSP.Items.Add(Dis)
        Next
        DisWithSP.Text = NowShape.DisWithStart.ToString

        Rotation.Items.Clear()
        ' Stepping 0 to 360 by 11.25 yields 33 entries, since 360 / 11.25 = 32, plus the 0 entry.
        For Angle As Double = 0 To 360 Step 11.25
            Rotation.Items.Add(Angle.ToString)
        Next
        ' Rounding to 5 places hides floating-point noise left by the conversion, so a stored
        ' Math.PI / 2 shows as a clean number.
        Rotation.Text = Math.Round(Rtoa(NowShape.Rotation), 5).ToString


        Angle.Items.Clear()
        ' This gives 16 presets: 0, 5, … 75.
        For i As Integer = 0 To 75 Step 5
            Angle.Items.Add(i.ToString)
        Next
        Angle.Text = Math.Round(Rtoa(NowShape.Ang), 5).ToString

        Offset.Items.Clear()
        ' The range depends on the main pipe. For example, 114.3 gives an upper bound of 57.15, so
        ' entries run 0 to 57 in halves, 115 in all. An outer diameter below zero gives no
        ' entries.
        For i As Double = 0 To NowShape.OutDiameter / 2 Step 0.5
            Offset.Items.Add(i.ToString)
        Next
        Offset.Text = NowShape.OffsetDis.ToString


        CutType.Items.Clear()
        CutType.Items.Add(MyLanguage.GetString(7, 4, 9))
        CutType.Items.Add(MyLanguage.GetString(7, 4, 10))
        CutType.Items.Add(MyLanguage.GetString(7, 4, 11))
        ' The index order must match CutType_SelectedIndexChanged. A value outside these three
        ' cases leaves nothing selected.
        Select Case NowShape.CutType
            Case PenetrationType.Cutin
                CutType.SelectedIndex = 0
            Case PenetrationType.Sit
                CutType.SelectedIndex = 1
            Case PenetrationType.Penetration
                CutType.SelectedIndex = 2
        End Select

        ODList = GetOutDiameters()
        SubPipe_OD.Items.Clear()
        For Each tpstr In ODList
            ' Only branch sizes not larger than the main pipe are offered. Val reads the leading
            ' number, so an entry with no leading digits counts as 0 and is kept.
            If Val(tpstr) <= NowShape.OutDiameter Then
                SubPipe_OD.Items.Add(tpstr)
            End If
        Next
        ' The current value is shown even when the filter above left it out of the list.
        SubPipe_OD.Text = NowShape.SubPipe_OD.ToString

        ' Unlike the outer diameters, the thicknesses are listed unfiltered.
        TList = GetPipeThicknesss()
        SubPipe_T.Items.Clear()
        For Each tpstr In TList
            SubPipe_T.Items.Add(tpstr)
        Next
        SubPipe_T.Text = NowShape.SubPipe_T.ToString

        Note.Text = NowShape.Note

        'Bevel
        MyBevelPanel.NowBevel = NowShape.Bevel
    End Sub

    Private Sub SetLanguage()
        MyBevelPanel.SetLanguage()

        Me.Text = MyLanguage.GetString(7, 4, 0)
        BaseData.Text = MyLanguage.GetString(7, 4, 1)

        PipeOutDiameterStr.Text = MyLanguage.GetString(7, 4, 2)
        PipeThicknessStr.Text = MyLanguage.GetString(7, 4, 3)
        DisWithSPStr.Text = MyLanguage.GetString(7, 4, 4)
        RotationStr.Text = MyLanguage.GetString(7, 4, 5)

        AngleStr.Text = MyLanguage.GetString(7, 4, 6)
        OffsetStr.Text = MyLanguage.GetString(7, 4, 7)
        CutTypeStr.Text = MyLanguage.GetString(7, 4, 8)
        SubPipe_ODStr.Text = MyLanguage.GetString(7, 4, 12)
        SubPipe_TStr.Text = MyLanguage.GetString(7, 4, 13)
        NoteStr.Text = MyLanguage.GetString(7, 4, 14)

        OK_Button.Text = MyLanguage.GetString(7, 4, 20)
        Cancel_Button.Text = MyLanguage.GetString(7, 4, 21)
    End Sub

    Private Sub OutDiameter_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles OutDiameter.KeyPress
        ' This is the same key filter that every numeric box uses: digits, minus, point and
        ' backspace (ChrW(8)) pass, and any other key is swallowed. Characters are not checked for
        ' order, so text like "1.2.3" can be typed; Val then reads it as 1.2 on LostFocus.
        Dim ValideStr As String = "-0123456789." & ChrW(8)
        If ValideStr.IndexOf(e.KeyChar) = -1 Then e.Handled = True
    End Sub

    Private Sub OutDiameter_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles OutDiameter.LostFocus
        ' Val turns empty text into 0 and ignores anything after the first unreadable character.
        NowShape.OutDiameter = Val(OutDiameter.Text)
    End Sub


    Private Sub Thickness_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Thickness.KeyPress
        Dim ValideStr As String = "-0123456789." & ChrW(8)
        If ValideStr.IndexOf(e.KeyChar) = -1 Then e.Handled = True
    End Sub

    Private Sub Thickness_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Thickness.LostFocus
        NowShape.Thickness = Val(Thickness.Text)
    End Sub

    Private Sub DisWithSP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DisWithSP.KeyPress
        Dim ValideStr As String = "-0123456789." & ChrW(8)
        If ValideStr.IndexOf(e.KeyChar) = -1 Then e.Handled = True
    End Sub

    Private Sub DisWithSP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DisWithSP.LostFocus
        NowShape.DisWithStart = Val(DisWithSP.Text)
    End Sub
    Private Sub Rotation_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Rotation.KeyPress
        Dim ValideStr As String = "-0123456789." & ChrW(8)
        If ValideStr.IndexOf(e.KeyChar) = -1 Then e.Handled = True
    End Sub

    Private Sub Rotation_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rotation.LostFocus
        ' General.Ator reverses the Rtoa conversion done in Load, so the typed number is stored
        ' back in the shape's own unit.
        NowShape.Rotation = General.Ator(Val(Rotation.Text))
    End Sub

    Private Sub Angle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Angle.KeyPress
        Dim ValideStr As String = "-0123456789." & ChrW(8)
        If ValideStr.IndexOf(e.KeyChar) = -1 Then e.Handled = True
    End Sub

    Private Sub Angle_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Angle.LostFocus
        NowShape.Ang = General.Ator(Val(Angle.Text))
    End Sub

    Private Sub Offset_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Offset.KeyPress
        Dim ValideStr As String = "-0123456789." & ChrW(8)
        If ValideStr.IndexOf(e.KeyChar) = -1 Then e.Handled = True
    End Sub

    Private Sub Offset_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Offset.LostFocus
        NowShape.OffsetDis = Val(Offset.Text)
    End Sub

    Private Sub CutType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutType.SelectedIndexChanged
        ' The index mapping mirrors the one in Load. If nothing is selected (index -1), CutType is
        ' left unchanged.
        Select Case CutType.SelectedIndex
            Case 0
                NowShape.CutType = PenetrationType.Cutin
            Case 1
                NowShape.CutType = PenetrationType.Sit
            Case 2
                NowShape.CutType = PenetrationType.Penetration
        End Select
    End Sub

    Private Sub SubPipe_OD_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SubPipe_OD.KeyPress
        Dim ValideStr As String = "-0123456789." & ChrW(8)
        If ValideStr.IndexOf(e.KeyChar) = -1 Then e.Handled = True
    End Sub

    Private Sub SubPipe_OD_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles SubPipe_OD.LostFocus
        NowShape.SubPipe_OD = Val(SubPipe_OD.Text)
    End Sub

    Private Sub SubPipe_T_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SubPipe_T.KeyPress
        Dim ValideStr As String = "-0123456789." & ChrW(8)
        If ValideStr.IndexOf(e.KeyChar) = -1 Then e.Handled = True
    End Sub

    Private Sub SubPipe_T_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles SubPipe_T.LostFocus
        NowShape.SubPipe_T = Val(SubPipe_T.Text)
    End Sub

    Private Sub Note_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Note.TextChanged
        ' The note is copied on every text change rather than on LostFocus, so NowShape always
        ' holds the latest text.
        NowShape.Note = Note.Text
    End Sub

    ''' <summary>
    ''' This reads the bevel back from the panel, the reverse of the assignment made at the end of
    ''' Load.
    ''' </summary>
    Private Sub MyBevelPanel_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBevelPanel.LostFocus
        'Bevel
        NowShape.Bevel = MyBevelPanel.NowBevel
    End Sub

End Class
