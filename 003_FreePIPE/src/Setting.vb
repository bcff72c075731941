''' <summary>
''' Lets the user view and change the shared MySet settings: language, part spacing, join clearance,
''' arrow-head size, cut-simulation speed and the default G-code folder. Load fills each combo box
''' with preset choices, shows the current MySet values, then applies localized captions through
''' SetLanguage. Apply copies the controls back into MySet, and OK applies before closing with an OK
''' result. The folder choice is written to MySet as soon as it is picked, not through Apply.
''' </summary>
Public Class Setting

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' OK runs the same save path as Apply, so the settings are already in MySet before the
        ' dialog closes.
        Using_Button_Click(sender, e)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
       
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Using_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Using_Button.Click
        '保存设置
        MySet.Language = LanguageBox.Text
        ' Val reads only a leading number and gives 0 for text that does not start with one, so a
        ' typed entry such as "abc" is stored as 0.
        MySet.PipeSpace = Val(PipeSpaceBox.Text)
        MySet.MaxJoinClearance = Val(MaxJoinClearanceBox.Text)
        MySet.ArrowHeadSize = Val(ArrowHeadSizeBox.Text)
        MySet.CutSimulateSpeed = Me.CutSimulateSpeedTrack.Value
    End Sub

    Private Sub Setting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '载入设置
        If MySet IsNot Nothing Then
            '语言设置*********************************************
            Dim Lans As String() = GetLanguages()
            LanguageBox.Items.Clear()

            Dim i As Long
            For i = 0 To Lans.Count - 1
                LanguageBox.Items.Add(Lans(i))
            Next
            LanguageBox.Text = MySet.Language

            '管零件之间的间隙*********************************************
            PipeSpaceBox.Items.Clear()
            Dim j As Double
            ' This adds 37 choices, 2, 2.5 and so on up to 20, and the box can still take a typed
            ' value.
            For j = 2 To 20 Step 0.5
                PipeSpaceBox.Items.Add(j)
            Next
            PipeSpaceBox.Text = MySet.PipeSpace.ToString

            '图元对像之间允许间隙*********************************************
            MaxJoinClearanceBox.Items.Clear()
            For k As Double = 0.05 To 2.5 Step 0.05
                ' Adding 0.05 again and again builds up binary error, for example 0.1 + 0.05 gives
                ' 0.15000000000000002, so rounding to three places keeps the listed values clean.
                MaxJoinClearanceBox.Items.Add(Math.Round(k, 3))
            Next
            MaxJoinClearanceBox.Text = MySet.MaxJoinClearance
            ArrowHeadSizeBox.Items.Clear()
            For k As Double = 10 To 500 Step 10
                ArrowHeadSizeBox.Items.Add(k)
            Next
            ArrowHeadSizeBox.Text = MySet.ArrowHeadSize
            ' The saved speed must lie within the track bar's Minimum and Maximum, or setting
            ' Value throws.
            CutSimulateSpeedTrack.Value = MySet.CutSimulateSpeed

            '默认G代码存储路径*********************************************
            Me.GcodeNormalPathBox.Text = MySet.GcodeNormalSavePath
        End If
        '设置语言
        SetLanguage()
    End Sub
    Public Sub SetLanguage()

        Me.Text = General.MyLanguage.GetString(GCLanguage.Window, 0, 0)

        Me.PipeSpaceStr.Text = General.MyLanguage.GetString(GCLanguage.Window, 1, 1)
        Me.MaxJoinClearanceStr.Text = General.MyLanguage.GetString(GCLanguage.Window, 1, 2)
        Me.ArrowHeadSizeStr.Text = General.MyLanguage.GetString(GCLanguage.Window, 1, 3)
        ' Group 1 strings label the fields and group 2 the buttons; the speed label adds the saved
        ' value in brackets.
        Me.CutSimulateSpeedStr.Text = General.MyLanguage.GetString(GCLanguage.Window, 1, 4) + " (" + MySet.CutSimulateSpeed.ToString + ")"
        Me.LanguageStr.Text = General.MyLanguage.GetString(GCLanguage.Window, 1, 5)
        Me.GcodeNormalPathStr.Text = General.MyLanguage.GetString(GCLanguage.Window, 1, 6)

        Me.Using_Button.Text = General.MyLanguage.GetString(GCLanguage.Window, 2, 1)
        Me.OK_Button.Text = General.MyLanguage.GetString(GCLanguage.Window, 2, 2)
        Me.Cancel_Button.Text = General.MyLanguage.GetString(GCLanguage.Window, 2, 3)

    End Sub

    Private Sub CutSimulateSpeedTrack_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles CutSimulateSpeedTrack.Scroll
        ' Keeps the bracketed number in step with the track while it is dragged, before anything
        ' is saved.
        Me.CutSimulateSpeedStr.Text = General.MyLanguage.GetString(GCLanguage.Window, 1, 4) + " (" + Me.CutSimulateSpeedTrack.Value.ToString + ")"
    End Sub

    Private Sub PolylineMulitLineToArc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub PipeSpaceStr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PipeSpaceStr.Click

    End Sub

    '更改默认G代码存放位置
    Private Sub GcodeNormalPathChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GcodeNormalPathChange.Click
        Dim fb As New FolderBrowserDialog
        ' The dialog opens on the current default folder.
        fb.SelectedPath = MySet.GcodeNormalSavePath
        fb.ShowNewFolderButton = True
        fb.Description = General.MyLanguage.GetString(GCLanguage.Window, 3, 0)
        Dim dir As Windows.Forms.DialogResult
        dir = fb.ShowDialog
        If dir = Windows.Forms.DialogResult.OK Then
            ' The folder is checked to exist before it replaces the stored path, and Cancel on
            ' this form does not undo the change.
            If IO.Directory.Exists(fb.SelectedPath) Then
                MySet.GcodeNormalSavePath = fb.SelectedPath
                Me.GcodeNormalPathBox.Text = MySet.GcodeNormalSavePath
            End If
        End If
    End Sub
End Class
