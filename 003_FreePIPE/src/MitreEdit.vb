' A dialog for editing one xMitre held in NowMitre, which must be set before the form loads
' because Load copies its values into the controls. An embedded pipe-data panel edits a separate
' xPipe, and PipeDataEdit_Leave copies its shared fields back. Each combo box filters keys as they
' are typed, writes its parsed value into NowMitre on LostFocus, and then calls DrawAll to redraw
' the mitre in Drawbox. OK and Cancel only set DialogResult and close, so edits already written
' into NowMitre stay on Cancel.
Imports VectorDraw.Geometry

Public Class MitreEdit

    ''' <summary>
    ''' The object being edited. Handlers write into it directly rather than into a copy, so the
    ''' caller sees changes even after Cancel.
    ''' </summary>
    Public NowMitre As New xMitre


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Under Mono the panel's Leave comes before its box's LostFocus, so the last value typed
        ' is copied here.
        PipeDataEdit_Leave(sender, e)
        ' The caller reads DialogResult after Close to tell OK from Cancel.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub MitreEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        SetLanguage()
        Me.PipeDataEdit.SetLanguage()
        ' The panel edits a separate xPipe. Its values reach NowMitre in PipeDataEdit_Leave and on OK.
        Me.PipeDataEdit.NowPipe = New xPipe(NowMitre.Name, 1, NowMitre.OutSideDiameter, NowMitre.Thickness, 1000, NowMitre.Material.Name, NowMitre.Quantity, "")
        Me.PipeDataEdit.SetData()

        RadiusRate.Items.Clear()
        ' A Double loop with step 0.25 gives 17 entries, 1, 1.25 … 5. The step is exact in binary,
        ' so 5 is reached without drift.
        For i As Double = 1 To 5 Step 0.25
            RadiusRate.Items.Add(i.ToString)
        Next
        RadiusRate.Text = NowMitre.RadiusRate.ToString

        AllAngle.Items.Clear()
        ' This gives 34 entries from 15 to 180. The stored angle goes through Rtoa for display and
        ' through Ator on the way back in AllAngle_LostFocus.
        For i As Double = 15 To 180 Step 5
            AllAngle.Items.Add(i.ToString)
        Next
        AllAngle.Text = Math.Round(Rtoa(NowMitre.AllAngle), 3).ToString

        NodeQty.Items.Clear()
        For i As Integer = 2 To 10
            NodeQty.Items.Add(i.ToString)
        Next
        ' NodeQty is converted implicitly to a string here. The list offers 2 to 10, but typed
        ' values are not limited to that range.
        NodeQty.Text = NowMitre.NodeQty

        StartLength.Items.Clear()
        EndLength.Items.Clear()
        ' One loop fills both length lists with the same 81 values, 0, 2.5 … 200.
        For i As Double = 0 To 200 Step 2.5
            StartLength.Items.Add(i.ToString)
            EndLength.Items.Add(i.ToString)
        Next
        StartLength.Text = NowMitre.StartLength.ToString
        EndLength.Text = NowMitre.EndLength.ToString

        Me.Note.Text = NowMitre.Note

        ' The grid's parent SplitterPanel leads to its SplitContainer, whose Panel1 is then
        ' collapsed.
        Dim nowpanel As SplitterPanel = Me.Drawbox.vdGrid.Parent
        Dim splitContainer1 As SplitContainer = nowpanel.GetContainerControl()
        splitContainer1.Panel1Collapsed = True

        ' Drawing runs after every field is loaded, so the first picture matches the controls.
        DrawAll()

    End Sub
    Private Sub SetLanguage()
        ' Each caption comes from MyLanguage with the same first two indices and its own third
        ' index.
        Me.Text = MyLanguage.GetString(7, 8, 0)
        Me.MitreBox.Text = MyLanguage.GetString(7, 8, 1)
        Me.RateWithDiameterStr.Text = MyLanguage.GetString(7, 8, 2)
        Me.AllAngleStr.Text = MyLanguage.GetString(7, 8, 3)
        Me.NodeQtyStr.Text = MyLanguage.GetString(7, 8, 4)
        Me.NoteStr.Text = MyLanguage.GetString(7, 8, 5)
        Me.StartLengthStr.Text = MyLanguage.GetString(7, 8, 6)
        Me.EndLengthStr.Text = MyLanguage.GetString(7, 8, 7)

        Me.OK_Button.Text = MyLanguage.GetString(7, 8, 10)
        Me.Cancel_Button.Text = MyLanguage.GetString(7, 8, 11)
    End Sub

    Private Sub DrawAll()
        Me.NowMitre.DrawMe(Me.Drawbox)
    End Sub

    Private Sub PipeDataEdit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PipeDataEdit.Leave
        ' Material is copied as an object, while Load passed only Material.Name into the xPipe.
        ' OK_Button_Click also calls this method.
        Me.NowMitre.Name = Me.PipeDataEdit.NowPipe.Name
        Me.NowMitre.OutSideDiameter = Me.PipeDataEdit.NowPipe.OutsideDiameter
        Me.NowMitre.Thickness = Me.PipeDataEdit.NowPipe.Thickness
        Me.NowMitre.Material = Me.PipeDataEdit.NowPipe.Material
        Me.NowMitre.Quantity = Me.PipeDataEdit.NowPipe.Quantity
        DrawAll()
    End Sub

    Private Sub RadiusRate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadiusRate.KeyPress
        ' Only digits, the decimal point and Backspace pass. Setting Handled drops any other key.
        ' Val later reads only the leading number, so "2.5.1" gives 2.5 and an empty box gives 0.
        Dim ValidKeyString As String = "0123456789." & Chr(Keys.Back)
        If ValidKeyString.IndexOf(e.KeyChar) = -1 Then
            ' Invalid Key was entered
            e.Handled = True
        End If
    End Sub

    Private Sub RadiusRate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadiusRate.LostFocus
        Me.NowMitre.RadiusRate = Val(Me.RadiusRate.Text)
        ' If the property stores something other than the parsed value, the box is rewritten to
        ' show what was actually kept.
        If (Val(Me.RadiusRate.Text) <> Me.NowMitre.RadiusRate) Then Me.RadiusRate.Text = Me.NowMitre.RadiusRate.ToString
        DrawAll()
    End Sub

    Private Sub AllAngle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AllAngle.KeyPress
        Dim ValidKeyString As String = "0123456789." & Chr(Keys.Back)
        If ValidKeyString.IndexOf(e.KeyChar) = -1 Then
            ' Invalid Key was entered
            e.Handled = True
        End If
    End Sub

    Private Sub AllAngle_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles AllAngle.LostFocus
        Me.NowMitre.AllAngle = General.Ator(Val(Me.AllAngle.Text))
        ' The typed angle and the stored angle are compared after the same Ator conversion. On a
        ' mismatch, the box shows the stored value rounded to 3 decimals.
        If (General.Ator(Val(Me.AllAngle.Text)) <> Me.NowMitre.AllAngle) Then Me.AllAngle.Text = Math.Round(General.Rtoa(Me.NowMitre.AllAngle), 3).ToString
        DrawAll()
    End Sub

    Private Sub NodeQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NodeQty.KeyPress
        ' The decimal point is excluded because the node count is a whole number.
        Dim ValidKeyString As String = "0123456789" & Chr(Keys.Back)
        If ValidKeyString.IndexOf(e.KeyChar) = -1 Then
            ' Invalid Key was entered
            e.Handled = True
        End If
    End Sub

    Private Sub NodeQty_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles NodeQty.LostFocus
        ' Int truncates the parsed text and CInt converts it, so "7" gives 7 and an empty box
        ' gives 0.
        Me.NowMitre.NodeQty = CInt(Int(Val(Me.NodeQty.Text)))
        If (Int(Val(Me.NodeQty.Text)) <> Me.NowMitre.NodeQty) Then Me.NodeQty.Text = Me.NowMitre.NodeQty.ToString
        DrawAll()
    End Sub

    Private Sub Note_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Note.TextChanged
        ' The note is copied on every keystroke without a redraw, because it does not change the
        ' drawing.
        Me.NowMitre.Note = Me.Note.Text
    End Sub

    Private Sub RadiusRate_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadiusRate.SelectedIndexChanged

    End Sub

    Private Sub StartLength_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles StartLength.KeyPress
        Dim ValidKeyString As String = "0123456789." & Chr(Keys.Back)
        If ValidKeyString.IndexOf(e.KeyChar) = -1 Then
            ' Invalid Key was entered
            e.Handled = True
        End If
    End Sub

    Private Sub StartLength_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles StartLength.LostFocus
        ' Unlike the fields above, the value is not read back, so the box keeps the text as typed.
        Me.NowMitre.StartLength = Val(Me.StartLength.Text)
        DrawAll()
    End Sub

    Private Sub StartLength_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StartLength.SelectedIndexChanged

    End Sub

    Private Sub EndLength_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles EndLength.KeyPress
        Dim ValidKeyString As String = "0123456789." & Chr(Keys.Back)
        If ValidKeyString.IndexOf(e.KeyChar) = -1 Then
            ' Invalid Key was entered
            e.Handled = True
        End If
    End Sub

    Private Sub EndLength_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles EndLength.LostFocus
        ' As with StartLength, the value is stored and then redrawn with no read-back into the
        ' box.
        Me.NowMitre.EndLength = Val(Me.EndLength.Text)
        DrawAll()
    End Sub

    Private Sub EndLength_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndLength.SelectedIndexChanged

    End Sub

End Class
