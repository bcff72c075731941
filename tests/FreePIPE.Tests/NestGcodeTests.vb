Imports System.IO
Imports System.Windows.Forms

' The program's globals (General.MySet, MyLanguage, MyDog) are shared by every test class.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The nesting and G-code jobs, through the classes PipeNestDialog and PipeGcodeDialog join, and
''' the G-code type file rules they rest on.
''' </summary>
Public Class NestGcodeTests

    Public Sub New()
        ' Set up as Main_Load does: settings, language, and the dongle (none here).
        General.MySet = New xSetting
        General.MySet.PipeSpace = 10
        General.MyLanguage = New xLanguage
        General.MyDog = New xSoftLocker
    End Sub

    Private Shared Function PipeFile(ByVal Name As String, ByVal L As Double, ByVal Qty As Integer, Optional ByVal EndAng As Double = 0) As String
        Dim P As New xPipe(Name, 1, 114.3, 5, L, "Q235-A", Qty, "")
        CType(P.Shapes(1), xEndcut).Ang = EndAng
        Dim FileName As String = Path.Combine(Path.GetTempPath(), Name & ".pipe")
        P.SaveMe(FileName)
        Return FileName
    End Function

    Private Shared Function TypeFile(ByVal ParamArray Lines() As String) As String
        Dim FileName As String = Path.Combine(Path.GetTempPath(), "NestGcodeTests.txt")
        File.WriteAllLines(FileName, Lines)
        Return FileName
    End Function

    <Fact>
    Public Sub Nesting_PartsFromPipeFilesOntoStock_PlacesEveryPartLongestFirstAndLeavesTheRemainders()
        ' As PipeNestDialog does: stock added, parts read from pipe files, Start nesting, then
        ' the nest saved and the nested stock written as a result list.
        Dim Dialog As New PipeNestDialog
        Dim Stock As New ArrayList From {New xPipeMaterial(114.3, 5, 6000, "Q235-A", 1, ""), New xPipeMaterial(114.3, 5, 3000, "Q235-A", 1, "")}
        Dialog.PipeNests.PipeMaterials = Stock
        Assert.True(Dialog.ReadPipeFile(PipeFile("NestB", 1500, 2)))
        Assert.True(Dialog.ReadPipeFile(PipeFile("NestA", 2000, 2)))
        Assert.False(Dialog.ReadPipeFile(PipeFile("NestA", 900, 1)))   ' a name already loaded
        Dialog.PipeNests.AutoNest(True)
        Dim N As xPipeNest = Dialog.PipeNests
        Assert.Equal(4, N.GetAllPipeNumFromNested())
        ' Each part starts one spacing (10) after the one before it; the fourth does not fit
        ' on the 6000 stock and goes to the 3000 one.
        Dim Placed = N.SingnPipes.Cast(Of xPipeMaterial).Select(Function(m) m.Pipes.Cast(Of xPipeInsert).Select(Function(i) i.Name & "@" & Math.Round(i.DisWithSP, 3)).ToArray()).ToArray()
        Assert.Equal({"NestA@10", "NestA@2020", "NestB@4030"}, Placed(0))
        Assert.Equal({"NestB@10"}, Placed(1))
        Dim Remainders = N.SingnPipes.Cast(Of xPipeMaterial).Select(Function(m) Math.Round(m.Length - m.ToPipe.GetMaxp().Dis, 3))
        Assert.Equal({470.0, 1490.0}, Remainders)
        ' The nest file, opened as File > Open Nest does, gives back the same stock, parts and
        ' placements, listed.
        Dim NestFile As String = Path.Combine(Path.GetTempPath(), "NestGcodeTests.nest")
        N.SaveMe(NestFile)
        Dim Opened As New PipeNestDialog
        Assert.True(Opened.ReadNestFile(NestFile))
        Opened.ContinueNest_Click(Nothing, Nothing)
        Assert.Equal(N.ToStrings.Cast(Of String), Opened.PipeNests.ToStrings.Cast(Of String))
        Assert.Equal({3, 1}, Opened.NestedList.Nodes.Cast(Of TreeNode).Select(Function(t) t.Nodes.Count))
        ' The result list of a nested stock holds its parts and their places, and G-code reads it
        ' back as one pipe with every part's cuts.
        Dim Result As New xPipeMaterial
        Result.FromStrings(CType(N.SingnPipes(0), xPipeMaterial).ToStringsWithPipes)
        Assert.Equal(6, Result.ToPipe.Shapes.Count)
        Assert.Equal(5530.0, Result.ToPipe.GetMaxp().Dis, 3)
    End Sub

    <Fact>
    Public Sub Gcode_ForAPipeWithAnEndCut_HasTheTypesBlocksAndOneFullTurnACut()
        ' As PipeGcodeDialog does: the type chosen from the GcodeType folder, the pipe read from
        ' its file, a kerf of 1.5 (half of it offsets the cut), then Save G-code.
        Dim GCTS As New GcodeDialogSetting
        Assert.Equal("EIA.txt", Path.GetFileName(GCTS.SelectGcodeType))
        Dim T As New xGcodeType
        T.GetDataFromFile(GCTS.SelectGcodeType)
        Dim G As New xGcode
        G.GCType = T
        G.Pipe = New xPipe
        G.Pipe.ReadMe(PipeFile("GcodeA", 2000, 1, PI / 6))
        Dim Code As List(Of String) = G.GetGcode(1.5 / 2).Cast(Of String).ToList()
        Assert.Equal({"%", "(D=114.3)", "(T=5)", "(MATERIAL Q235-A)", "G90", "G21"}, Code.Take(6))
        Assert.Equal({"M30", "%"}, Code.Skip(Code.Count - 2))
        ' Without a dongle the licence check scales every X word by 0.95 .. 1.05; the turn (Y, in
        ' degrees) is left as it is.
        Assert.False(MyDog.DogCheck())
        Assert.InRange(T.X_Scale, 0.95, 1.05)
        Assert.Equal(2, Code.LongCount(Function(c) c = "M07"))
        Assert.Equal(2, Code.LongCount(Function(c) c = "M08"))
        Dim Cuts = Code.Select(Function(c, i) New With {c, i}).Where(Function(x) x.c = "M07").Select(Function(x) Code.Skip(x.i + 1).TakeWhile(Function(c) c <> "M08").Select(AddressOf Words).ToList()).ToList()
        ' After the torch goes on, the cut runs to the last G01, which is the lead-out.
        For Each Cut In Cuts
            Dim Ys = Cut.Take(Cut.Count - 1).Select(Function(w) w("Y"))
            Assert.Equal(360.0, Ys.Max() - Ys.Min(), 3)
        Next
        ' The square start cut sits half the kerf into the waste, at -0.75 before scaling; the
        ' torch follows the mid-wall (radius 54.65), so the 30° cut at 2000 spans
        ' 2·54.65·tan 30° = 63.10 along the pipe.
        Assert.All(Cuts(0).Take(Cuts(0).Count - 1), Sub(w) Assert.Equal(Math.Round(-0.75 * T.X_Scale, 3), w("X"), 3))
        Dim Xs = Cuts(1).Take(Cuts(1).Count - 1).Select(Function(w) w("X") / T.X_Scale)
        Assert.Equal(63.1, Xs.Max() - Xs.Min(), 2)
        Assert.InRange((Xs.Max() + Xs.Min()) / 2, 1999.0, 2001.0)
        Assert.Equal("G00 X0 Y720", Code(Code.Count - 3))   ' back to the start, whole turns
    End Sub

    <Fact>
    Public Sub Gcode_StartedUnderACultureWritingCommas_WritesItsNumbersWithADot()
        Dim Culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Try
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            ' The shipped settings, written with ".", are read without a complaint.
            Using Answers As New MessageAnswer(DialogResult.OK)
                General.StartUp()
                Assert.Empty(Answers.Titles)
            End Using
            Dim G As New xGcode
            G.GCType = New xGcodeType
            G.GCType.GetDataFromFile(New GcodeDialogSetting().SelectGcodeType)
            G.Pipe = New xPipe
            G.Pipe.ReadMe(PipeFile("GcodeB", 2000, 1, PI / 6))
            Assert.DoesNotContain(G.GetGcode(0.75).Cast(Of String)(), Function(c) c.Contains(","))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub

    Private Shared Function Words(ByVal Line As String) As Dictionary(Of String, Double)
        Return Line.Split(" "c).Skip(1).ToDictionary(Function(w) w.Substring(0, 1), Function(w) Val(w.Substring(1)))
    End Function

    <Fact>
    Public Sub GcodeType_File_ReadsItsKeysAndKeepsDefaultsForTheRest()
        Dim T As New xGcodeType
        T.GetDataFromFile(TypeFile(
            "; a comment line", "",
            "2:..tap", "4:7", "6:0",
            "9:U/V",
            "10:G0:0",
            "14:M03/M07", "14:M09",
            "16:N", "17:5 5",
            "25.1:30", "29:2", "30:2",
            "99:ignored"))
        Assert.Equal("tap", T.ExpName)              ' leading dots dropped
        Assert.Equal(5, T.XsWs)                     ' decimals held to 0 .. 5
        Assert.False(T.HaveSpace)
        Assert.Equal({"U", "V", "I"}, {T.X_str, T.Y_str, T.I_str})   ' a short axis list sets the first ones
        Assert.Equal("G00", T.G00str)               ' a value with a colon skips the line
        Assert.Equal({"M03", "M07", "M09"}, T.CuttingToolsON.Cast(Of String))   ' list keys add up
        Assert.Equal({5L, 5L}, {T.CodeNodeStartNumber, CLng(T.CodeNodeAddNumber)})
        Assert.Equal(PI / 6, T.BRotMaxAng, 12)      ' angles are read in degrees
        Assert.Equal(PI / 90, T.AngleStp, 12)
        Assert.Equal(2.0, T.LenStp)                 ' the length step is not
        Assert.Equal(-PI / 4, T.BRotMinAng, 12)     ' absent keys keep the defaults
        Assert.Equal(FreePIPE.GcodeType.EIA, T.GcodeType)
    End Sub

    <Fact>
    Public Sub GcodeType_UnknownDialect_IsRefusedWithTheMachineTypeMessage()
        Dim Caption As String = Nothing
        Dim Closer As New Timer With {.Interval = 200}
        AddHandler Closer.Tick, Sub()
                                    For Each F As Form In Application.OpenForms
                                        Caption = F.Text
                                        F.Close()
                                        Exit For
                                    Next
                                End Sub
        Closer.Start()
        Dim T As New xGcodeType
        T.GetDataFromFile(TypeFile("1:ESSI", "1:ISO", "2:nc"))
        Closer.Stop()
        Assert.Equal(MyLanguage.GetString(10, 11, 0), Caption)
        Assert.Equal(FreePIPE.GcodeType.ESSI, T.GcodeType)   ' the dialect read before stays
        Assert.Equal("nc", T.ExpName)                        ' and the file is read on
    End Sub
End Class
