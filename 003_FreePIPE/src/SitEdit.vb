''' <summary>
''' A dialog that edits one xSit shape held in NowShape. SitEdit_Load copies the shape's values into
''' text boxes and combo lists. Each control then writes its value back into NowShape when it loses
''' focus, or on a selection or text change, so NowShape changes while the user edits and not only
''' on OK. OK and Cancel only set DialogResult and close, so values already written stay in NowShape
''' after Cancel. Load reads whatever instance is in NowShape, so a caller can assign it before the
''' form is shown.
''' </summary>
Public Class SitEdit
    ''' <summary>
    ''' Default shape, used when no other instance is assigned before the form loads.
    ''' </summary>
    Public NowShape As New xSit(114.3, 5, Math.PI / 2, 0, PenetrationType.Sit, 114.3, 5, Math.PI / 2, 0)

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' SetLanguage runs first so labels and the panel are localized before any value is shown.
    ''' </summary>
    Private Sub SitEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim AL As New ArrayList
        Dim d, i1 As Double
        Dim EnumTmp As IEnumerator

        Call SetLanguage()

        Me.OutDiameter.Text = NowShape.OutDiameter.ToString
        ' Both boxes are disabled, so the branch pipe's size is only displayed here and the
        ' matching LostFocus handlers get no edits from the user.
        Me.OutDiameter.Enabled = False
        Me.Thickness.Text = NowShape.Thickness.ToString
        Me.Thickness.Enabled = False

        Me.DisWithSP.Items.Clear()
        ' Builds 100 suggestions from 50 to 5000 in steps of 50. The stored value is then set as
        ' text, so it need not be one of them.
        i = 50
        While (i <= 5000)
            Me.DisWithSP.Items.Add(i)
            i = i + 50
        End While

        Me.DisWithSP.Text = NowShape.DisWithStart.ToString

        Me.Rotation.Items.Clear()
        ' Builds 33 entries from 0 to 360 in steps of 11.25. That step is exact in binary, so the
        ' loop reaches exactly 360.
        d = 0
        While (d <= 360)
            Me.Rotation.Items.Add(d.ToString)
            d = d + 11.25
        End While
        ' Shown unrounded, so the text Rotation_LostFocus writes back keeps the stored value.
        Me.Rotation.Text = Rtoa(NowShape.Rotation).ToString

        Me.Angle.Items.Clear()
        ' Builds 16 entries from 0 to 75 in steps of 5.
        i1 = 0
        While (i1 <= 75)
            Me.Angle.Items.Add(i1.ToString)
            i1 = i1 + 5
        End While
        ' Shown rounded to whole degrees, and Angle_LostFocus stores the box text. A stored 30.4
        ' degrees therefore becomes 30 once the box loses focus.
        Me.Angle.Text = Math.Round(Rtoa(NowShape.Ang)).ToString

        Me.Offset.Items.Clear()
        ' Offsets run from 0 to half the branch outer diameter in steps of 0.5. With the default
        ' 114.3, half is 57.15, so the list ends at 57.
        d = 0
        While (d <= NowShape.OutDiameter / 2)
            Me.Offset.Items.Add(d.ToString)
            d = d + 0.5
        End While
        Me.Offset.Text = NowShape.OffsetDis.ToString

        Me.CutType.Items.Clear()
        Me.CutType.Items.Add(MyLanguage.GetString(7, 5, 9))
        Me.CutType.Items.Add(MyLanguage.GetString(7, 5, 10))
        Me.CutType.Items.Add(MyLanguage.GetString(7, 5, 11))
        ' The index order here must match CutType_SelectedIndexChanged. Setting SelectedIndex
        ' fires that handler, which writes the same type back. Any other CutType value leaves
        ' nothing selected.
        Select Case NowShape.CutType
            Case PenetrationType.Cutin
                Me.CutType.SelectedIndex = 0
            Case PenetrationType.Sit
                Me.CutType.SelectedIndex = 1
            Case PenetrationType.Penetration
                Me.CutType.SelectedIndex = 2
        End Select

        AL = GetOutDiameters()
        Me.MainPipe_OD.Items.Clear()
        EnumTmp = AL.GetEnumerator
        While EnumTmp.MoveNext
            Dim str As String
            str = EnumTmp.Current
            ' Only main pipe diameters at least as large as the branch diameter are offered. Val
            ' reads the leading number of each entry, so for example "114.3" compares as 114.3.
            If Val(str) >= NowShape.OutDiameter Then
                Me.MainPipe_OD.Items.Add(str)
            End If
        End While
        ' The stored value is shown even when the filter left it out of the list.
        Me.MainPipe_OD.Text = NowShape.MainPipe_OD.ToString

        AL = GetPipeThicknesss()
        Me.MainPipe_T.Items.Clear()
        EnumTmp = AL.GetEnumerator
        While EnumTmp.MoveNext
            Dim str As String
            str = EnumTmp.Current
            ' Thicknesses are listed without any filter.
            Me.MainPipe_T.Items.Add(str)
        End While
        Me.MainPipe_T.Text = NowShape.MainPipe_T.ToString

        Me.Note.Text = NowShape.Note

        ' The panel edits the bevel itself; it is copied back only in MyBevelPanel_LostFocus.
        Me.MyBevelPanel.NowBevel = NowShape.Bevel

    End Sub

    ''' <summary>
    ''' Every caption comes from MyLanguage with group 7, 5 and an item index. The CutType item
    ''' texts use indexes 9 to 11 in SitEdit_Load.
    ''' </summary>
    Private Sub SetLanguage()
        Me.MyBevelPanel.SetLanguage()

        Me.Text = MyLanguage.GetString(7, 5, 0)
        Me.BaseData.Text = MyLanguage.GetString(7, 5, 1)
        Me.PipeOutDiameterStr.Text = MyLanguage.GetString(7, 5, 2)
        Me.PipeThicknessStr.Text = MyLanguage.GetString(7, 5, 3)
        Me.DisWithSPStr.Text = MyLanguage.GetString(7, 5, 4)
        Me.RotationStr.Text = MyLanguage.GetString(7, 5, 5)
        Me.AngleStr.Text = MyLanguage.GetString(7, 5, 6)
        Me.OffsetStr.Text = MyLanguage.GetString(7, 5, 7)
        Me.CutTypeStr.Text = MyLanguage.GetString(7, 5, 8)
        Me.MainPipe_ODStr.Text = MyLanguage.GetString(7, 5, 12)
        Me.MainPipe_TStr.Text = MyLanguage.GetString(7, 5, 13)
        Me.NoteStr.Text = MyLanguage.GetString(7, 5, 14)

        Me.OK_Button.Text = MyLanguage.GetString(7, 5, 20)
        Me.Cancel_Button.Text = MyLanguage.GetString(7, 5, 21)

    End Sub

    Private Sub OutDiameter_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles OutDiameter.KeyPress
        Dim sTmp As String
        ' Only digits, the point and Backspace get through. The LostFocus handler uses Val, which
        ' reads the leading number, so "12.5.1" stores 12.5 and empty text stores 0.
        sTmp = "0123456789." & ChrW(Keys.Back)
        If sTmp.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    Private Sub OutDiameter_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles OutDiameter.LostFocus
        NowShape.OutDiameter = Val(OutDiameter.Text)
    End Sub

    Private Sub Thickness_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Thickness.KeyPress
        Dim sTmp As String
        sTmp = "0123456789." & ChrW(Keys.Back)
        If sTmp.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Thickness_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Thickness.LostFocus
        NowShape.Thickness = Val(Thickness.Text)
    End Sub

    Private Sub DisWithSP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DisWithSP.KeyPress
        Dim sTmp As String
        ' This filter also admits a minus sign. So do the ones for Rotation and Offset, because
        ' those values may be negative.
        sTmp = "-0123456789." & ChrW(Keys.Back)
        If sTmp.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    Private Sub DisWithSP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DisWithSP.LostFocus
        NowShape.DisWithStart = Val(DisWithSP.Text)
    End Sub

    Private Sub Rotation_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Rotation.KeyPress
        Dim sTmp As String
        sTmp = "-0123456789." & ChrW(Keys.Back)
        If sTmp.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Rotation_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rotation.LostFocus
        ' The box holds degrees as Rtoa showed them, and Ator converts the text back before it is
        ' stored.
        NowShape.Rotation = Ator(Val(Rotation.Text))
    End Sub

    Private Sub Angle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Angle.KeyPress
        Dim sTmp As String
        sTmp = "0123456789." & ChrW(Keys.Back)
        If sTmp.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Angle_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Angle.LostFocus
        ' Stored through Ator the same way as Rotation, from the possibly rounded text.
        NowShape.Ang = Ator(Val(Angle.Text))
    End Sub

    Private Sub Offset_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Offset.KeyPress
        Dim sTmp As String
        sTmp = "-0123456789." & ChrW(Keys.Back)
        If sTmp.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Offset_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Offset.LostFocus
        NowShape.OffsetDis = Val(Offset.Text)
    End Sub

    Private Sub CutType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CutType.SelectedIndexChanged
        ' Index 0, 1 and 2 follow the order the items were added in Load. An index of -1 (no
        ' selection) leaves CutType unchanged.
        Select Case CutType.SelectedIndex
            Case 0
                NowShape.CutType = PenetrationType.Cutin
            Case 1
                NowShape.CutType = PenetrationType.Sit
            Case 2
                NowShape.CutType = PenetrationType.Penetration
        End Select
    End Sub

    Private Sub MainPipe_OD_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MainPipe_OD.KeyPress
        Dim sTmp As String
        sTmp = "0123456789." & ChrW(Keys.Back)
        If sTmp.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    Private Sub MainPipe_OD_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MainPipe_OD.LostFocus
        ' Accepts any typed value; the lower bound from the Load filter applies only to the list
        ' entries.
        NowShape.MainPipe_OD = Val(MainPipe_OD.Text)
    End Sub

    Private Sub MainPipe_T_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MainPipe_T.KeyPress
        Dim sTmp As String
        sTmp = "0123456789." & ChrW(Keys.Back)
        If sTmp.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    Private Sub MainPipe_T_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MainPipe_T.LostFocus
        NowShape.MainPipe_T = Val(MainPipe_T.Text)
    End Sub

    ''' <summary>
    ''' Stored on every keystroke, unlike the numeric fields, which are stored when they lose focus.
    ''' </summary>
    Private Sub Note_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Note.TextChanged
        NowShape.Note = Note.Text
    End Sub

    Private Sub MainPipe_OD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MainPipe_OD.SelectedIndexChanged

    End Sub

    Private Sub Angle_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Angle.SelectedIndexChanged

    End Sub

    Private Sub MyBevelPanel_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBevelPanel.LostFocus
        ' Copies the panel's bevel into the shape. Until the panel loses focus, NowShape keeps the
        ' bevel it had at load.
        NowShape.Bevel = MyBevelPanel.NowBevel
    End Sub

    Private Sub MyBevelPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBevelPanel.Load

    End Sub
End Class
