Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' The start-up jobs: settings, language, dongle, materials and operators, as Main_Load joins them,
''' and the file and catalogue rules they rest on.
''' </summary>
Public Class StartJobTests

    Private Shared Function DataFile(ByVal Name As String) As String
        Return General.GetPath() & "\Data\" & Name
    End Function

    <Fact>
    Public Sub Start_InMainsOrder_LoadsTheListsAndFindsNoDongle()
        General.StartUp()
        Assert.Equal("FreePIPE", General.MyLanguage.GetString(1, 0, 0))
        Assert.False(General.MyDog.DogCheck())
        Assert.Equal("", General.MyDog.GetStorageString())
        Assert.Equal("Q235-A", CType(General.Materails(0), xMaterial).Name)
        ' Login selects the first operator, so the shipped list has one.
        Assert.Equal("FreeCAM", CType(General.Persons(0), xPerson).Name)
    End Sub

    <Fact>
    Public Sub Start_WithASavedSpaceBelowTwo_AsksInTheSavedLanguageAndReadsEveryValue()
        Dim Shipped As String = File.ReadAllText(DataFile("Setting.sav"))
        Try
            File.WriteAllLines(DataFile("Setting.sav"), {"1", "", "", "", "0.5", "20", "English", "250", "", "1"})
            General.MyLanguage = Nothing
            ' Yes keeps the value.
            Using Answers As New MessageAnswer(DialogResult.Yes)
                General.StartUp()
                Assert.Equal({"Space Between Parts"}, Answers.Titles)
            End Using
            Assert.Equal({1, 0.5, 20, 250}, {MySet.PipeSpace, MySet.MaxJoinClearance, MySet.ArrowHeadSize, MySet.CutSimulateSpeed})
            Assert.Equal("English", MySet.Language)
            Assert.True(MySet.NoShowGcodeTypeNext)
        Finally
            File.WriteAllText(DataFile("Setting.sav"), Shipped)
        End Try
    End Sub

    <Fact>
    Public Sub Settings_SavedToSettingSav_AreReadAtTheNextStart()
        Dim Shipped As String = File.ReadAllText(DataFile("Setting.sav"))
        Try
            Dim S As New xSetting
            S.PipeSpace = 12.5
            S.MaxJoinClearance = 0.5
            S.ArrowHeadSize = 20
            S.CutSimulateSpeed = 250
            S.Language = "English"
            S.GcodeNormalSavePath = Path.GetTempPath().TrimEnd("/"c, "\"c)
            S.NoShowGcodeTypeNext = True
            S.SaveMe()
            Dim Back As New xSetting
            Assert.Equal({12.5, 0.5, 20, 250}, {Back.PipeSpace, Back.MaxJoinClearance, Back.ArrowHeadSize, Back.CutSimulateSpeed})
            Assert.Equal(S.GcodeNormalSavePath, Back.GcodeNormalSavePath)
            Assert.Equal("English", Back.Language)
            Assert.True(Back.NoShowGcodeTypeNext)
            ' A language without a file under Languages falls back to the first one there.
            Back.Language = "Klingon"
            Assert.Equal(General.GetLanguages()(0), Back.Language)
        Finally
            File.WriteAllText(DataFile("Setting.sav"), Shipped)
        End Try
    End Sub

    <Fact>
    Public Sub Materials_SavedAndLoaded_KeepEveryField()
        Dim Kept As ArrayList = General.Materails
        Dim FileName As String = Path.GetTempFileName()
        Try
            General.Materails = New ArrayList From {New xMaterial("S355J2", "355", 7.9, CutStyle.Laser, 355, 510, "Test, steel"), New xMaterial()}
            General.SaveMaterails(FileName)
            General.LoadMaterails(FileName)
            Assert.Equal({"S355J2  ,  355  ,  7.9  ,  4  ,  355  ,  510  ,  Test, steel", "Q235-A  ,  235  ,  7.85  ,  15  ,  235  ,  410  ,  "},
                         General.Materails.Cast(Of xMaterial).Select(Function(M) M.GetMe()))
        Finally
            File.Delete(FileName)
            General.Materails = Kept
        End Try
    End Sub

    <Fact>
    Public Sub Materials_SavedFromTheGridWithANumberCleared_KeepTheStoredList()
        Dim Shipped As String = File.ReadAllText(DataFile("Materials.txt"))
        General.StartUp()
        Dim Edit As New EditMaterials
        ' The conversion message is answered, and so is the save question on closing (No).
        Using Answers As New MessageAnswer(DialogResult.No)
            Try
                Edit.Show()
                Edit.MaterialsView.Rows(0).Cells(3).Value = DBNull.Value     ' the density
                Edit.SaveToolStripMenuItem.PerformClick()
                Assert.Single(Answers.Titles)
                Assert.Equal("Q235-A", CType(General.Materails(0), xMaterial).Name)
                Assert.Equal(Shipped, File.ReadAllText(DataFile("Materials.txt")))
            Finally
                Edit.Close()
                File.WriteAllText(DataFile("Materials.txt"), Shipped)
                General.LoadMaterails("")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Operators_SavedAndLoaded_KeepEveryField()
        Dim Kept As ArrayList = General.Persons
        Dim FileName As String = Path.GetTempFileName()
        Try
            General.Persons = New ArrayList From {New xPerson("Li Wei", #3/9/1985#, SexType.Female, "ACME", "1 Pipe Road", "li@acme.test", "", "555-0100", "555-0199", "")}
            General.SavePersons(FileName)
            General.LoadPersons(FileName)
            Dim P As xPerson = General.Persons.Cast(Of xPerson).Single()
            Assert.Equal("Li Wei  ,  1985-03-09  ,  0  ,  ACME  ,  1 Pipe Road  ,  li@acme.test  ,    ,  555-0100  ,  555-0199  ,  ", P.GetMe())
            Assert.Equal(SexType.Female, P.Sex)
        Finally
            File.Delete(FileName)
            General.Persons = Kept
        End Try
    End Sub

    <Fact>
    Public Sub Persons_SavedFromTheGrid_RefuseARepeatedNameAndGiveANewRowTheTableDefaults()
        Dim Shipped As String = File.ReadAllText(DataFile("Persons.txt"))
        General.StartUp()
        Dim Edit As New PersonEdit
        ' The save question on closing is answered No.
        Using Answers As New MessageAnswer(DialogResult.No)
            Try
                Edit.Show()
                Edit.PersonsView.Rows(Edit.PersonsView.Rows.Add()).Cells(1).Value = "Li Wei"
                Edit.PersonsView.Rows(Edit.PersonsView.Rows.Add()).Cells(1).Value = "FreeCAM"
                Edit.SaveToolStripMenuItem.PerformClick()
                Assert.Single(Answers.Titles)
                Assert.Equal({"FreeCAM", "Li Wei"}, General.Persons.Cast(Of xPerson).Select(Function(p) p.Name))
                General.LoadPersons("")
                Assert.Equal("Li Wei  ,  1990-01-01  ,  1  ,  EVNELOR  ,    ,    ,    ,    ,  N/A  ,  ", CType(General.Persons(1), xPerson).GetMe())
            Finally
                Edit.Close()
                File.WriteAllText(DataFile("Persons.txt"), Shipped)
                General.LoadPersons("")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ShippedEnglishFile_HoldsAKeyOfEveryGroup()
        If General.MySet Is Nothing Then General.MySet = New xSetting
        Dim L As New xLanguage
        ' A duplicate key would stop the loading, so group 13, the file's end, proves it all read.
        Dim Keys(,) As Integer = {{1, 0, 0}, {2, 0, 0}, {3, 0, 0}, {4, 0, 0}, {5, 0, 0}, {6, 1, 0}, {7, 0, 0}, {8, 0, 0}, {9, 3, 1}, {10, 0, 0}, {11, 0, 0}, {12, 0, 0}, {13, 2, 0}}
        For g As Integer = 0 To 12
            Assert.False(String.IsNullOrEmpty(L.GetString(Keys(g, 0), Keys(g, 1), Keys(g, 2))), "group " & (g + 1))
        Next
    End Sub

    <Fact>
    Public Sub LanguageFile_SkipsCommentsAndLinesWithTwoSeparators_ReadsKeysAsNumbers_AndStopsAtADuplicateKey()
        Dim KeptSet As xSetting = General.MySet
        Dim FileName As String = General.GetPath() & "\Languages\RulesTest.txt"
        File.WriteAllLines(FileName, {"; 1.0.0::comment", "1.0.0::Title", "1.1.1::a::b", "  06.05.02::Padded  ", "1.0.0::Again", "2.0.0::After"})
        Try
            General.MySet = New xSetting With {.Language = "RulesTest"}
            Dim L As New xLanguage
            Assert.Equal("Title", L.GetString(1, 0, 0))
            Assert.Null(L.GetString(1, 1, 1))
            Assert.Equal("Padded", L.GetString(6, 5, 2))
            Assert.Null(L.GetString(2, 0, 0))
        Finally
            General.MySet = KeptSet
            File.Delete(FileName)
        End Try
    End Sub

    <Fact>
    Public Sub ReadFile_KeepsBlankLines_AndAnUnreadableFileGivesNone()
        Dim FileName As String = Path.GetTempFileName()
        File.WriteAllText(FileName, "10" & vbLf & vbLf & "0.25" & vbLf)
        Assert.Equal({"10", "", "0.25"}, General.ReadFile(FileName).Cast(Of String))
        File.Delete(FileName)
        Assert.Empty(General.ReadFile(FileName))
    End Sub

    <Fact>
    Public Sub NameToMaterial_FindsByName_ElseGivesTheDefaultMaterial()
        Dim Kept As ArrayList = General.Materails
        Try
            General.Materails = New ArrayList From {New xMaterial("304", "06Cr19Ni10", 7.93, CutStyle.PlasmaOrLaserOrWaterpower, 205, 520, "")}
            Assert.Equal(7.93, General.NameToMaterial("304").Density)
            Dim Unknown As xMaterial = General.NameToMaterial("Unobtainium")
            Assert.Equal({"Q235-A", "7.85"}, {Unknown.Name, Unknown.Density.ToString()})
        Finally
            General.Materails = Kept
        End Try
    End Sub

    <Fact>
    Public Sub PipeSizeCatalogue_ListsODsInFileOrder_ThicknessesPerOD_AndEveryThicknessOnceThinnestFirst()
        Dim ODs As ArrayList = General.GetOutDiameters()
        Assert.Equal("21.3", ODs(0))
        Assert.Contains("114.3", ODs.Cast(Of String))
        Assert.Equal({"3.6", "4", "5", "6.02", "8.56"}, General.GetPipeThicknessByOutDiameter(114.3).Cast(Of String))
        Assert.Empty(General.GetPipeThicknessByOutDiameter(115))
        Dim Ts As List(Of Double) = General.GetPipeThicknesss().Cast(Of String).Select(Function(t) Val(t)).ToList()
        Assert.Equal(Ts.Distinct().OrderBy(Function(t) t), Ts)
        Assert.Equal(2.0, Ts(0))
    End Sub
End Class
