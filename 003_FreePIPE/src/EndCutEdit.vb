' Lets the user edit an end-cut shape held in NowShape. Load copies its values into the controls
' and fills the combo boxes with preset steps. Each LostFocus handler writes one control's value
' straight back into NowShape, and the KeyPress handlers filter typed characters. NowShape must be
' assigned before the form loads, because Load reads from it. OK and Cancel only set the dialog
' result and close.
Option Explicit On
Public Class EndCutEdit
    ''' <summary>
    ''' This default object is used only if the caller assigns no other. Load reads it, and the
    ''' LostFocus handlers write into it.
    ''' </summary>
    Public NowShape As New xEndcut(114.3, 5, Math.PI / 2, 0.0, 0.0)
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    '
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    '
    Private Sub EndCutEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The same counter drives all three preset loops below.
        Dim d As Double
        '
        SetLanguage()
        '
        OutDiameter.Text = NowShape.OutDiameter.ToString
        ' These two boxes are disabled, so they show the pipe size but the user cannot focus or
        ' edit them here.
        OutDiameter.Enabled = False
        Thickness.Text = NowShape.Thickness.ToString
        Thickness.Enabled = False
        '
        DisWithSP.Items.Clear()
        ' This adds 100 presets from 50 to 5000. The user can still type any other value.
        For d = 50 To 5000 Step 50
            DisWithSP.Items.Add(d)
        Next
        DisWithSP.Text = NowShape.DisWithStart.ToString
        '
        Rotation.Items.Clear()
        ' This adds 33 entries, from 0 to 360 inclusive, because 32 steps of 11.25 land exactly on
        ' 360.
        For d = 0 To 360 Step 11.25
            Rotation.Items.Add(d.ToString)
        Next
        Rotation.Text = Math.Round(Rtoa(NowShape.Rotation), 5).ToString
        '
        Angle.Items.Clear()
        For d = 0 To 75 Step 5
            Angle.Items.Add(d.ToString)
        Next
        ' The box shows 90 minus Ang after Rtoa. For example, an Ang of Math.PI / 2 shows as 0.
        Angle.Text = Math.Round(Rtoa(Math.PI / 2 - NowShape.Ang), 5).ToString
        '
        Note.Text = NowShape.Note
        '
        MyBevelPanel.NowBevel = NowShape.Bevel
    End Sub

    ''' <summary>
    ''' Captions come from section 1 of the Dialogs strings, indices 0 to 7, 10 and 11.
    ''' </summary>
    Private Sub SetLanguage()
        MyBevelPanel.SetLanguage()
        '
        Me.Text = MyLanguage.GetString(Language.Dialogs, 1, 0)
        BaseData.Text = MyLanguage.GetString(Language.Dialogs, 1, 1)
        '
        PipeOutDiameterStr.Text = MyLanguage.GetString(Language.Dialogs, 1, 2)
        PipeThicknessStr.Text = MyLanguage.GetString(Language.Dialogs, 1, 3)
        DisWithSPStr.Text = MyLanguage.GetString(Language.Dialogs, 1, 4)
        RotationStr.Text = MyLanguage.GetString(Language.Dialogs, 1, 5)
        AngleStr.Text = MyLanguage.GetString(Language.Dialogs, 1, 6)
        NoteStr.Text = MyLanguage.GetString(Language.Dialogs, 1, 7)
        '
        OK_Button.Text = MyLanguage.GetString(Language.Dialogs, 1, 10)
        Cancel_Button.Text = MyLanguage.GetString(Language.Dialogs, 1, 11)
    End Sub

    Private Sub DisWithSP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DisWithSP.KeyPress
        ' Only digits, the point, the minus sign and backspace (Chr(8)) get through. Setting
        ' Handled swallows any other key.
        Dim allowch As String = "-0123456789." + Chr(8)
        If allowch.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub
    Private Sub DisWithSP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DisWithSP.LostFocus
        ' Val parses only the leading numeric part of the text, so empty text stores 0.
        NowShape.DisWithStart = Val(DisWithSP.Text)
    End Sub
    '
    '
    Private Sub OutDiameter_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles OutDiameter.KeyPress
        ' No minus sign is allowed in this box, unlike the distance, rotation and angle boxes.
        Dim allowch As String = "0123456789." + Chr(8)
        If allowch.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Thickness_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Thickness.KeyPress
        Dim allowch As String = "0123456789." + Chr(8)
        If allowch.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub
    '
    Private Sub Rotation_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Rotation.KeyPress
        Dim allowch As String = "-0123456789." + Chr(8)
        If allowch.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub
    '
    Private Sub Angle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Angle.KeyPress
        Dim allowch As String = "-0123456789." + Chr(8)
        If allowch.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub
    '
    Private Sub OutDiameter_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles OutDiameter.LostFocus
        NowShape.OutDiameter = Val(OutDiameter.Text)
    End Sub
    Private Sub Thickness_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Thickness.LostFocus
        NowShape.Thickness = Val(Thickness.Text)
    End Sub
    Private Sub Rotation_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rotation.LostFocus
        NowShape.Rotation = Ator(Val(Rotation.Text))
    End Sub
    Private Sub Angle_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Angle.LostFocus
        ' This reverses the display rule in Load. For example, entering 30 stores Ator(60).
        NowShape.Ang = Ator(90 - Val(Angle.Text))
    End Sub
    '
    Private Sub Note_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Note.LostFocus
        NowShape.Note = Note.Text
    End Sub

    Private Sub MyBevelPanel_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBevelPanel.LostFocus
        ' The bevel is copied back only when the panel loses focus.
        NowShape.Bevel = MyBevelPanel.NowBevel
    End Sub

    Private Sub MyBevelPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBevelPanel.Load

    End Sub
End Class
