''' <summary>
''' The MDI main window. Load sets up the General members in the order they depend on each other,
''' then Login picks the first child window.
''' </summary>
Public Class Main

    ''' <summary>
    ''' The operator picked in Login, written into every new pipe.
    ''' </summary>
    Public Worker As String = "Operator"

    Private Sub Main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        StartUp()
        SetLanguage()

        Dim lg As New Login
        If lg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Worker = lg.Worker
            OpenMode(lg.MySelect)
        End If
    End Sub

    Private Sub Main_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            MySet.SaveMe()
            ' Close fails when no dongle was found; there is nothing to close then.
            MyDog.Close()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SetLanguage()
        Me.Text = MyLanguage.GetString(1, 0, 0)
        FileMenu.Text = MyLanguage.GetString(1, 1, 0)
        NewPipeMenu.Text = MyLanguage.GetString(1, 1, 1)
        OpenPipeMenu.Text = MyLanguage.GetString(1, 1, 2)
        NestMenu.Text = MyLanguage.GetString(1, 1, 3)
        OpenNestMenu.Text = MyLanguage.GetString(1, 1, 5)
        GcodeMenu.Text = MyLanguage.GetString(1, 1, 4)
        ExitMenu.Text = MyLanguage.GetString(1, 1, 9)
        ToolsMenu.Text = MyLanguage.GetString(1, 2, 0)
        MitreMenu.Text = MyLanguage.GetString(1, 2, 1)
        MenualNestMenu.Text = MyLanguage.GetString(1, 2, 2)
        InsertTestMenu.Text = MyLanguage.GetString(1, 2, 3)
        SetMenu.Text = MyLanguage.GetString(1, 3, 0)
        SettingMenu.Text = MyLanguage.GetString(1, 3, 1)
        MaterialsMenu.Text = MyLanguage.GetString(1, 3, 2)
        PersonsMenu.Text = MyLanguage.GetString(1, 3, 3)
        ViewMenu.Text = MyLanguage.GetString(1, 4, 0)
        ShowPropertyMenu.Text = MyLanguage.GetString(1, 4, 1)
        WindowMenu.Text = MyLanguage.GetString(1, 5, 0)
        HelpMenu.Text = MyLanguage.GetString(1, 6, 0)
        HelpShowMenu.Text = MyLanguage.GetString(1, 6, 1)
        DogTestMenu.Text = MyLanguage.GetString(1, 6, 2)
        AboutMenu.Text = MyLanguage.GetString(1, 6, 3)
        StatusLabel.Text = MyLanguage.GetString(1, 7, 0)
    End Sub

    ''' <summary>
    ''' Opens Login's choice as a child: "Pipe" a new pipe, "Nest" nesting, "Gcode" G-code.
    ''' </summary>
    Private Sub OpenMode(ByVal Mode As String)
        Select Case Mode
            Case "Nest"
                ShowChild(New PipeNestDialog)
            Case "Gcode"
                ShowChild(New PipeGcodeDialog)
            Case Else
                Dim pd As New PipeDialog
                pd.NowPipe.Worker = Worker
                ShowChild(pd)
        End Select
    End Sub

    Private Sub ShowChild(ByVal f As Form)
        f.MdiParent = Me
        f.WindowState = FormWindowState.Maximized
        f.Show()
    End Sub

    Private Sub NewPipeMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewPipeMenu.Click
        OpenMode("Pipe")
    End Sub

    Private Sub OpenPipeMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenPipeMenu.Click
        Dim ofd As New OpenFileDialog
        ofd.Filter = MyLanguage.GetString(6, 5, 1)
        If ofd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim pd As New PipeDialog
            ' PipeDialog saves to the path in its title.
            If pd.ReadPipeFile(ofd.FileName) Then
                pd.Text = ofd.FileName
                ShowChild(pd)
            End If
        End If
    End Sub

    Private Sub NestMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NestMenu.Click
        OpenMode("Nest")
    End Sub

    Private Sub OpenNestMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenNestMenu.Click
        Dim nd As New PipeNestDialog
        nd.NestOpenFile.Filter = MyLanguage.GetString(8, 4, 25)
        nd.NestOpenFile.FileName = ""
        If nd.NestOpenFile.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            If nd.ReadNestFile(nd.NestOpenFile.FileName) Then
                ShowChild(nd)
                ' PipeNestDialog saves to the path in its title, which its Load sets first.
                nd.Text = nd.NestOpenFile.FileName
                nd.ContinueNest_Click(sender, e)
            End If
        End If
    End Sub

    Private Sub GcodeMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GcodeMenu.Click
        OpenMode("Gcode")
    End Sub

    Private Sub ExitMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitMenu.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' On OK the mitred elbow opens as a pipe of end cuts.
    ''' </summary>
    Private Sub MitreMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MitreMenu.Click
        Dim mt As New MitreEdit
        If mt.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim pd As New PipeDialog
            pd.NowPipe = mt.NowMitre.ToPipe
            pd.NowPipe.Worker = Worker
            ShowChild(pd)
        End If
    End Sub

    Private Sub MenualNestMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenualNestMenu.Click
        ShowChild(New PipeMenualNest)
    End Sub

    Private Sub InsertTestMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertTestMenu.Click
        Dim it As New InsertTestDia
        it.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Apply in Setting changes MySet at once, so the language is compared even after Cancel.
    ''' </summary>
    Private Sub SettingMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingMenu.Click
        Dim OldLanguage As String = MySet.Language
        Dim st As New Setting
        If st.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then MySet.SaveMe()
        If MySet.Language <> OldLanguage Then
            MyLanguage = New xLanguage
            SetLanguage()
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides the property grid of each open child window that has one.
    ''' </summary>
    Private Sub ShowPropertyMenu_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowPropertyMenu.CheckedChanged
        For Each f As Object In Me.MdiChildren
            If TypeOf f Is PipeDialog OrElse TypeOf f Is PipeNestDialog OrElse TypeOf f Is PipeGcodeDialog Then f.ShowProperty(ShowPropertyMenu.Checked)
        Next
    End Sub

    Private Sub MaterialsMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MaterialsMenu.Click
        Dim em As New EditMaterials
        em.ShowDialog(Me)
    End Sub

    Private Sub PersonsMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PersonsMenu.Click
        Dim pe As New PersonEdit
        pe.ShowDialog(Me)
    End Sub

    Private Sub HelpShowMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpShowMenu.Click
        HelpShow()
    End Sub

    Private Sub DogTestMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DogTestMenu.Click
        MyDog.DogTest()
    End Sub

    Private Sub AboutMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutMenu.Click
        Dim ab As New About
        ab.ShowDialog(Me)
    End Sub
End Class
