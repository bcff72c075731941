''' <summary>
''' A modal dialog for G-code output settings. On load it sets the localized captions and shows the
''' current pipe's name, outside diameter, thickness and note. It also fills pick lists for cutting
''' speed, G-code type (taken from Gcty) and kerf width. Gcty must be assigned before the form
''' loads, because Load reads its type list, selected index and kerf width. OK writes the speed and
''' kerf width back. The type index is written to Gcty on every selection change, so a change made
''' before Cancel still persists.
''' </summary>
Public Class CreateGcodeSetting

    ''' <summary>
    ''' This is the pipe shown until the caller sets NowPipe. The dialog only reads it for display
    ''' and never edits it.
    ''' </summary>
    Private _NowPipe As New xPipe("Pipe1", 1, 114.3, 5, 1000, "Q235-A", 1, "")

    Public Speed As Double = 1000
    Public Gcty As GcodeDialogSetting

    Public Property NowPipe() As xPipe
        Get
            Return _NowPipe
        End Get
        Set(ByVal value As xPipe)
            _NowPipe = value
        End Set
    End Property


    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Val parses only the leading numeric text and gives 0 when there is none. For example,
        ' "1250.12345" becomes 1250.123, and "12.5.3" becomes 12.5.
        Speed = Math.Round(Val(CuttingSpeed.Text), 3)
        Gcty.KerfWidth = Val(KerfWidth.Text)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub CreateGcodeSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call SetLanguage()

        PipeName.Text = _NowPipe.Name
        OutDiameter.Text = _NowPipe.OutsideDiameter.ToString
        Thickness.Text = _NowPipe.Thickness.ToString

        CuttingSpeed.Items.Clear()
        ' This offers 20 presets, from 100 to 2000.
        For i As Long = 100 To 2000 Step 100
            CuttingSpeed.Items.Add(i.ToString)
        Next

        GcodeType.Items.Clear()
        For Each kk As String In Gcty.GcodeTypes
            GcodeType.Items.Add(kk)
        Next
        ' Setting SelectedIndex raises SelectedIndexChanged, which writes the same index back to
        ' Gcty. An index outside the list's range throws.
        GcodeType.SelectedIndex = Gcty.SelectGcodeTypeNum

        KerfWidth.Items.Clear()
        ' Steps of 0.5 are exact in Double arithmetic, so the list holds eleven entries from 0 to
        ' 5.
        For T As Double = 0 To 5 Step 0.5
            KerfWidth.Items.Add(T.ToString)
        Next

        ' This runs after the list is filled, so a saved width that matches no preset is still
        ' shown as text.
        KerfWidth.Text = Gcty.KerfWidth.ToString

        CuttingSpeed.Text = Speed.ToString
        Note.Text = _NowPipe.Note
    End Sub

    Private Sub SetLanguage()
        Text = General.MyLanguage.GetString(11, 0, 0)

        PipeNameStr.Text = General.MyLanguage.GetString(11, 1, 1)
        PipeOutDiameterStr.Text = General.MyLanguage.GetString(11, 1, 2)
        PipeThicknessStr.Text = General.MyLanguage.GetString(11, 1, 3)
        GcodeTypeStr.Text = General.MyLanguage.GetString(11, 1, 6)
        CuttingSpeedStr.Text = General.MyLanguage.GetString(11, 1, 4)
        NoteStr.Text = General.MyLanguage.GetString(11, 1, 5)
        KerfWidthStr.Text = General.MyLanguage.GetString(11, 1, 7)

        OK_Button.Text = General.MyLanguage.GetString(11, 2, 1)
        Cancel_Button.Text = General.MyLanguage.GetString(11, 2, 2)
    End Sub

    Private Sub GcodeType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GcodeType.SelectedIndexChanged
        Gcty.SelectGcodeTypeNum = GcodeType.SelectedIndex
    End Sub


    Private Sub KerfWidth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles KerfWidth.KeyPress
        Dim S As String

        S = "0123456789." + vbBack
        ' Only digits, the dot and backspace pass this check. Any other key, including the minus
        ' sign, is swallowed.
        If S.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CuttingSpeed_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CuttingSpeed.KeyPress
        Dim S As String

        S = "0123456789." + vbBack
        If S.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If

    End Sub

End Class
