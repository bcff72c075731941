''' <summary>
''' A modal picker for adding a cut shape to a pipe: the user clicks one of eight tiles to choose a
''' shape kind, and on OK the dialog opens the matching editor form. That editor is seeded with the
''' pipe's outer diameter and wall thickness, and the shape it returns is added to NowPipe only if
''' the editor itself closes with OK. The click handlers, SetSelectColor and OK_Button_Click share
''' the private NowSelect, and every change to it is followed by a repaint of the tiles. NowPipe is
''' public, so the owning code can supply the target pipe before showing the dialog and read it
''' afterwards.
''' </summary>
Public Class ShapesSelect

    ''' <summary>
    ''' The pipe that receives the new shape through AddShape; this default instance is used only if
    ''' the caller does not assign its own pipe.
    ''' </summary>
    Public NowPipe As New xPipe("Pipe1", 1, 114.3, 5, 1000, "Q235-A", 1, "")

    ''' <summary>
    ''' Only OutDiameter and Thickness of this shape are read here; OK_Button_Click overwrites both
    ''' from NowPipe before passing them on.
    ''' </summary>
    Public NowShape As New xPipeShape(114.3, 5, 1.5707963267948966, 0)
    ''' <summary>
    ''' Starting at EndCut means the Load repaint highlights the end-cut tile, and pressing OK
    ''' without clicking any tile opens the end-cut editor.
    ''' </summary>
    Private NowSelect As ShapeType = ShapeType.EndCut
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The result is set to OK before the editor runs, so the caller sees OK even when the user
        ' cancels the chosen editor; Hide takes this picker off screen while the editor is shown
        ' modally with this form as owner.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()

        ' Copying the pipe's size first lets every branch below seed its editor from the current
        ' pipe; with the default pipe, 114.3 and 5 reach the editor.
        NowShape.OutDiameter = NowPipe.OutsideDiameter
        NowShape.Thickness = NowPipe.Thickness


        ' Each branch builds a fresh editor and copies the two dimensions into that editor's own
        ' NowShape. The editor's shape is added only on OK, and a kind with no case adds nothing.
        Select Case NowSelect
            Case ShapeType.EndCut
                Dim frm As New EndCutEdit
                frm.NowShape.OutDiameter = NowShape.OutDiameter
                frm.NowShape.Thickness = NowShape.Thickness
                If frm.ShowDialog(Me) = DialogResult.OK Then
                    NowPipe.AddShape(frm.NowShape)
                End If
            Case ShapeType.Notch
                Dim frm As New NotchEdit

                frm.NowShape.OutDiameter = NowShape.OutDiameter
                frm.NowShape.Thickness = NowShape.Thickness

                If frm.ShowDialog(Me) = DialogResult.OK Then
                    NowPipe.AddShape(frm.NowShape)
                End If
            Case ShapeType.Open
                Dim frm As New OpenEdit
                frm.NowShape.OutDiameter = NowShape.OutDiameter
                frm.NowShape.Thickness = NowShape.Thickness
                If frm.ShowDialog(Me) = DialogResult.OK Then
                    NowPipe.AddShape(frm.NowShape)
                End If
            Case ShapeType.Penetration
                Dim frm As New PenetrationEdit
                frm.NowShape.OutDiameter = NowShape.OutDiameter
                frm.NowShape.Thickness = NowShape.Thickness
                If frm.ShowDialog(Me) = DialogResult.OK Then
                    NowPipe.AddShape(frm.NowShape)
                End If
            Case ShapeType.Sit
                Dim frm As New SitEdit
                frm.NowShape.OutDiameter = NowShape.OutDiameter
                frm.NowShape.Thickness = NowShape.Thickness
                If frm.ShowDialog(Me) = DialogResult.OK Then
                    NowPipe.AddShape(frm.NowShape)
                End If
            Case ShapeType.Threeply
                Dim frm As New ThreeplyEdit
                frm.NowShape.OutDiameter = NowShape.OutDiameter
                frm.NowShape.Thickness = NowShape.Thickness
                If frm.ShowDialog(Me) = DialogResult.OK Then
                    NowPipe.AddShape(frm.NowShape)
                End If
            Case ShapeType.Trevet
                Dim frm As New TrevetEdit
                frm.NowShape.OutDiameter = NowShape.OutDiameter
                frm.NowShape.Thickness = NowShape.Thickness
                If frm.ShowDialog(Me) = DialogResult.OK Then
                    NowPipe.AddShape(frm.NowShape)
                End If
            Case ShapeType.FLower
                Dim frm As New FlowerEdit
                frm.NowShape.OutDiameter = NowShape.OutDiameter
                frm.NowShape.Thickness = NowShape.Thickness
                If frm.ShowDialog(Me) = DialogResult.OK Then
                    NowPipe.AddShape(frm.NowShape)
                End If
        End Select

        ' Runs after any editor has returned, whatever that editor's result was.
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Cancel never touches NowPipe, so no shape is added.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Me.Close()
    End Sub

    Private Sub ShapesSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' SetSelectColor also fills HelpMsg for the preselected kind, and SetLanguage then sets
        ' the title and button captions.
        SetSelectColor()

        SetLanguage()
    End Sub
    Private Sub SetLanguage()

        ' Strings in group (7, 0, n) serve this dialog: n = 0 is the title, 10 and 11 are the
        ' buttons, and 1 to 8 are the per-kind help texts used in SetSelectColor.
        Me.Text = MyLanguage.GetString(7, 0, 0)
        Me.OK_Button.Text = MyLanguage.GetString(7, 0, 10)
        Me.Cancel_Button.Text = MyLanguage.GetString(7, 0, 11)

    End Sub
    ''' <summary>
    ''' Repaints all eight tiles gray and borderless, then raises only the tile matching NowSelect
    ''' with a GreenYellow 3D look and shows its help text, so exactly one tile is marked.
    ''' ShapeType.Open maps to the control named Opening.
    ''' </summary>
    Private Sub SetSelectColor()
        Me.EndCut.BackColor = Color.Gray
        Me.EndCut.BorderStyle = BorderStyle.None
        Me.Notch.BackColor = Color.Gray
        Me.Notch.BorderStyle = BorderStyle.None
        Me.Opening.BackColor = Color.Gray
        Me.Opening.BorderStyle = BorderStyle.None
        Me.Penetration.BackColor = Color.Gray
        Me.Penetration.BorderStyle = BorderStyle.None
        Me.Sit.BackColor = Color.Gray
        Me.Sit.BorderStyle = BorderStyle.None
        Me.Threeply.BackColor = Color.Gray
        Me.Threeply.BorderStyle = BorderStyle.None
        Me.Trevet.BackColor = Color.Gray
        Me.Trevet.BorderStyle = BorderStyle.None
        Me.Flower.BackColor = Color.Gray
        Me.Flower.BorderStyle = BorderStyle.None

        Select Case NowSelect
            Case ShapeType.EndCut
                Me.EndCut.BackColor = Color.GreenYellow
                Me.HelpMsg.Text = MyLanguage.GetString(7, 0, 1)
                Me.EndCut.BorderStyle = BorderStyle.Fixed3D
            Case ShapeType.Notch
                Me.Notch.BackColor = Color.GreenYellow
                Me.HelpMsg.Text = MyLanguage.GetString(7, 0, 2)
                Me.Notch.BorderStyle = BorderStyle.Fixed3D
            Case ShapeType.Open
                Me.Opening.BackColor = Color.GreenYellow
                Me.HelpMsg.Text = MyLanguage.GetString(7, 0, 3)
                Me.Opening.BorderStyle = BorderStyle.Fixed3D
            Case ShapeType.Penetration
                Me.Penetration.BackColor = Color.GreenYellow
                Me.HelpMsg.Text = MyLanguage.GetString(7, 0, 4)
                Me.Penetration.BorderStyle = BorderStyle.Fixed3D
            Case ShapeType.Sit
                Me.Sit.BackColor = Color.GreenYellow
                Me.HelpMsg.Text = MyLanguage.GetString(7, 0, 5)
                Me.Sit.BorderStyle = BorderStyle.Fixed3D
            Case ShapeType.Threeply
                Me.Threeply.BackColor = Color.GreenYellow
                Me.HelpMsg.Text = MyLanguage.GetString(7, 0, 6)
                Me.Threeply.BorderStyle = BorderStyle.Fixed3D
            Case ShapeType.Trevet
                Me.Trevet.BackColor = Color.GreenYellow
                Me.HelpMsg.Text = MyLanguage.GetString(7, 0, 7)
                Me.Trevet.BorderStyle = BorderStyle.Fixed3D
            Case ShapeType.FLower
                Me.Flower.BackColor = Color.GreenYellow
                Me.HelpMsg.Text = MyLanguage.GetString(7, 0, 8)
                Me.Flower.BorderStyle = BorderStyle.Fixed3D
        End Select

    End Sub

    ''' <summary>
    ''' Each single-click handler only records the kind and repaints; the dialog stays open until OK
    ''' or Cancel.
    ''' </summary>
    Private Sub EndCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndCut.Click
        NowSelect = ShapeType.EndCut
        SetSelectColor()
    End Sub

    Private Sub Notch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Notch.Click
        NowSelect = ShapeType.Notch
        SetSelectColor()
    End Sub

    Private Sub Opening_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Opening.Click
        NowSelect = ShapeType.Open
        SetSelectColor()
    End Sub

    Private Sub Penetration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Penetration.Click
        NowSelect = ShapeType.Penetration
        SetSelectColor()
    End Sub

    Private Sub Sit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sit.Click
        NowSelect = ShapeType.Sit
        SetSelectColor()
    End Sub

    ''' <summary>
    ''' Only the end-cut tile has a double-click shortcut; it runs the OK path with whatever kind
    ''' NowSelect holds at that moment.
    ''' </summary>
    Private Sub EndCut_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndCut.DoubleClick
        OK_Button_Click(sender, e)
    End Sub

    Private Sub Threeply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Threeply.Click
        NowSelect = ShapeType.Threeply
        SetSelectColor()
    End Sub

    Private Sub Trevet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Trevet.Click
        NowSelect = ShapeType.Trevet
        SetSelectColor()
    End Sub

    ''' <summary>
    ''' The kinds set in these handlers must also appear as cases in OK_Button_Click and
    ''' SetSelectColor, or clicking a tile would highlight nothing and OK would add nothing.
    ''' </summary>
    Private Sub Flower_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Flower.Click
        NowSelect = ShapeType.FLower
        SetSelectColor()
    End Sub
End Class
