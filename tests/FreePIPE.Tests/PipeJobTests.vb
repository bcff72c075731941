Public Class PipeJobTests
    Private Const R As Double = 57.15      ' outer radius of a 114.3 x 5 pipe
    Private Shared ReadOnly None As Double = -1.0E+200

    Public Sub New()
        If General.MySet Is Nothing Then General.MySet = New xSetting   ' joins and pipe space
    End Sub

    Private Shared Function P(ByVal X As Double, ByVal Y As Double) As xPoint
        Return New xPoint(X, Y, 0)
    End Function
    Private Shared Function Outer(ByVal S As xEndcut) As List(Of Double)
        Return CType(S.CreateOutPutLines(PI / 90)(0), ArrayList).Cast(Of xPipePoint).Select(Function(q) q.Dis).ToList()
    End Function

    <Fact>
    Public Sub PipeDesign_SavedToAFileAndOpened_KeepsEveryShapeAndDrawsTheFlowerOutlinesFromADxf()
        ' As PipeDialog does: editors' shapes added, Save writes SaveMe, File > Open reads the
        ' lines back through FromStrings.
        ' Notes keep every colon they hold.
        Dim Pp As New xPipe("P2", 1, 114.3, 5, 1000, "Q235-A", 1, "Spec: EN 10216")
        Dim Cut As New xEndcut(114.3, 5, PI / 2, 1000, PI / 6) With {.Note = "Weld: root first"}
        Cut.Bevel = New xBevel(BevelType.DynamicBevel, D_Bevel_:=PI / 6) With {.Note = "Bevel: 30"}
        Pp.AddShape(Cut)
        Pp.AddShape(New xNotch(114.3, 5, 1, 100, 10, DirectorType.ToStart))
        Dim Op As New xOpen(114.3, 5, PI / 2, 500)
        Op.SetRectangleWithArcForOpen(0, 0, 60, 40, 10)
        Pp.AddShape(Op)
        Pp.AddShape(New xPenetration(114.3, 5, 1, 300, PenetrationType.Cutin, 60.3, 4, PI / 3, 5))
        Dim Sit As New xSit(114.3, 5, 0.5, 900, PenetrationType.Penetration, 168.3, 6, PI / 4, 3) With {.Note = "Branch: DN150"}
        Sit.Bevel = New xBevel(BevelType.DynamicBevel_8Point, 0.1, 0.2, 0.3, 0.4, 0.5, 0.6, 0.7, 0.1)
        Pp.AddShape(Sit)
        Pp.AddShape(New xThreeply(114.3, 5, PI / 2, 950))
        Pp.AddShape(New xTrevet(114.3, 5, PI / 2, 980))
        ' The flower's outlines from a DXF, read as FlowerEdit's Update does: a circle R15, a polyline
        ' of four quarter-circle bulges ending where it starts (a circle R8), and a slot of lines
        ' and arcs in pieces. Each is found closed, so FlowerEdit asks nothing.
        Dim Dxf As String = IO.Path.Combine(IO.Path.GetTempPath(), "PipeDesign.dxf")
        IO.File.WriteAllText(Dxf, String.Join(vbLf, "0", "SECTION", "2", "ENTITIES",
            "0", "CIRCLE", "8", "0", "10", "0", "20", "0", "40", "15",
            "0", "LWPOLYLINE", "8", "0", "90", "5", "10", "32", "20", "0", "42", "0.41421356", "10", "40", "20", "-8", "42", "0.41421356",
            "10", "48", "20", "0", "42", "0.41421356", "10", "40", "20", "8", "42", "0.41421356", "10", "32", "20", "0",
            "0", "LINE", "8", "0", "10", "60", "20", "-5", "11", "70", "21", "-5",
            "0", "LINE", "8", "0", "10", "60", "20", "5", "11", "70", "21", "5",
            "0", "ARC", "8", "0", "10", "70", "20", "0", "40", "5", "50", "270", "51", "90",
            "0", "ARC", "8", "0", "10", "60", "20", "0", "40", "5", "50", "90", "51", "270",
            "0", "ENDSEC", "0", "EOF") & vbLf)
        Dim Fe As New FlowerEdit
        Fe.FileName.Text = Dxf
        Dim Fl As New xFlower(114.3, 5, PI / 2, 820)
        Using Answers As New MessageAnswer(Windows.Forms.DialogResult.No)
            Fl.Shapes = Fe.GetPolylineByFile()
            Assert.Empty(Answers.Titles)
        End Using
        IO.File.Delete(Dxf)
        Assert.Equal(3, Fl.Shapes.Count)
        Assert.All(Fl.Shapes.Cast(Of xPolyline), Sub(o) Assert.True(o.ReConfirmClosed()))
        ' The slot: a 10 x 10 box and two half circles R5, each flattened to 4 chords.
        Assert.Equal(100 + 100 * Sin(PI / 4), CType(Fl.Shapes(2), xPolyline).GetArea(), 9)
        Pp.AddShape(Fl)
        Dim FileName As String = IO.Path.GetTempFileName()
        Pp.SaveMe(FileName)
        Dim Back As New xPipe()
        Back.ReadMe(FileName)
        IO.File.Delete(FileName)
        Assert.Equal(Types(Pp), Types(Back))
        Assert.Equal(Pp.ToStrings.Cast(Of String), Back.ToStrings.Cast(Of String))
        ' A copy, and a reversed one, keep every shape.
        Assert.Equal(Types(Pp.Reverse), Types(New xPipe(Back).Reverse))
        Assert.Equal(Types(Pp), Types(New xPipe(Back)))
        ' The plan view draws an outer and an inner line for each of the flower's outlines, at
        ' their true size: the 16 mm circle spans 16 mm round the unrolled pipe.
        Dim Group As ArrayList = Back.ToPolylinesForBlock().Cast(Of ArrayList).Single(Function(g) CType(g(0), xPipeShape).Type = ShapeType.FLower)
        Assert.Equal(7, Group.Count)
        Dim Ys = CType(Group(3), xPolyline).Points.Cast(Of xPoint).Select(Function(q) q.Y)
        Assert.InRange(Ys.Max() - Ys.Min(), 15.8, 16.0)
    End Sub
    Private Shared Function Types(ByVal P As xPipe) As IEnumerable(Of ShapeType)
        Return P.Shapes.Cast(Of xPipeShape).Select(Function(s) s.Type).ToList()
    End Function

    <Fact>
    Public Sub Pipe_OpenedFromAFile_WeighsItsLengthAtItsMaterialsDensity()
        ' 2 m of 114.3 x 5 aluminium at 2.66 g/cm³: π·546.5 mm² · 2000 mm · 2.66·10⁻⁶ kg/mm³.
        Dim Kept As ArrayList = General.Materails
        Dim FileName As String = IO.Path.GetTempFileName()
        Try
            General.Materails = New ArrayList From {New xMaterial("AlMg3", "5754", 2.66, CutStyle.All, 80, 190, "")}
            Dim Pp As New xPipe("W", 1, 114.3, 5, 2000, "AlMg3")
            Pp.SaveMe(FileName)
            Dim Back As New xPipe()
            Back.ReadMe(FileName)
            Assert.Equal(PI * 546.5 * 2000 * 0.00000266, Back.Weight, 9)
        Finally
            General.Materails = Kept
            IO.File.Delete(FileName)
        End Try
    End Sub

    <Fact>
    Public Sub PipeWindow_KeepsTheOperatorAndTheNote_InTheSavedFileAndInThePipeGcodeGets()
        General.StartUp()
        Dim Pd As New PipeDialog
        Pd.NowPipe.Worker = "Li Wei"          ' as Main opens a new pipe after Login
        Dim FileName As String = IO.Path.GetTempFileName()
        ' The closing question and G-code's "move to the bottom" question are answered No.
        Using Answers As New MessageAnswer(Windows.Forms.DialogResult.No)
            Try
                Pd.Show()
                Pd.PipeDataEdit.Note.Text = "Galvanised"
                Pd.Text = FileName                  ' Save writes to the file named in the title
                Pd.Save.PerformClick()
                Pd.Gcode.PerformClick()
                Assert.Equal("Li Wei", Windows.Forms.Application.OpenForms.OfType(Of PipeGcodeDialog).Single().PCode.Pipe.Worker)
            Finally
                For Each F As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList()
                    F.Close()
                Next
            End Try
        End Using
        Dim Opened As New PipeDialog
        Assert.True(Opened.ReadPipeFile(FileName))
        IO.File.Delete(FileName)
        Assert.Equal({"Li Wei", "Galvanised"}, {Opened.NowPipe.Worker, Opened.NowPipe.Note})
    End Sub

    <Fact>
    Public Sub Mitre_ToPipe_CutsWedgeSegmentsThatNestEndToEnd()
        ' 60° in 4 segments of R = 3·OD: half steps of 10°, t = 342.9·tan 10° = 60.462.
        Dim M As New xMitre With {.AllAngle = PI / 3, .NodeQty = 4, .StartLength = 100, .EndLength = 100}
        Dim Cuts As List(Of xEndcut) = M.ToPipe.Shapes.Cast(Of xEndcut).ToList()
        Dim t As Double = 342.9 * Tan(PI / 18), Sp As Double = General.MySet.PipeSpace
        Dim Dis() As Double = {0, 100 + t, 100 + t + Sp, 100 + 3 * t + Sp, 100 + 3 * t + 2 * Sp, 100 + 5 * t + 2 * Sp, 100 + 5 * t + 3 * Sp, 200 + 6 * t + 3 * Sp}
        Assert.Equal(8, Cuts.Count)
        For i As Integer = 0 To 7
            Assert.Equal(Dis(i), Cuts(i).DisWithStart, 6)
        Next
        For i As Integer = 0 To 7 Step 2
            Dim A As List(Of Double) = Outer(Cuts(i)), B As List(Of Double) = Outer(Cuts(i + 1))
            Dim Len = A.Zip(B, Function(x, y) y - x).ToList()
            ' Each segment is a wedge: 2·R·tan 10° longer on one side, shorter on the other
            ' (half that for the end segments, whose other cut is square).
            Dim Swing As Double = If(i = 0 Or i = 6, 1, 2) * R * Tan(PI / 18)
            Assert.Equal(Cuts(i + 1).DisWithStart - Cuts(i).DisWithStart + Swing, Len.Max(), 6)
            Assert.Equal(Cuts(i + 1).DisWithStart - Cuts(i).DisWithStart - Swing, Len.Min(), 6)
            ' Neighbouring segments' cuts are parallel, one pipe space apart.
            If i < 6 Then Assert.All(B.Zip(Outer(Cuts(i + 2)), Function(x, y) y - x), Sub(g) Assert.Equal(Sp, g, 9))
        Next
    End Sub

    <Fact>
    Public Sub Inters_CrossingSegmentsMeet_ParallelOrShortSegmentsGiveTheSentinel()
        ' y = x/2 and y = 4 - x meet at (8/3, 4/3).
        For Each Ip As xPoint In {Graphic.Inters(P(0, 0), P(6, 3), P(1, 3), P(5, -1)), Graphic.Inters1(P(0, 0), P(6, 3), P(1, 3), P(5, -1)),
                                  Graphic.Inters(P(0, 0), P(2, 1), P(1, 3), P(5, -1), False)}
            Assert.Equal(8 / 3, Ip.X, 9)
            Assert.Equal(4 / 3, Ip.Y, 9)
        Next
        Assert.Equal(None, Graphic.Inters(P(0, 0), P(2, 1), P(1, 3), P(5, -1)).X)     ' beyond the first segment's end
        Assert.Equal(None, Graphic.Inters(P(0, 0), P(6, 3), P(0, 1), P(6, 4)).X)      ' parallel
        Assert.Equal(None, Graphic.Inters1(P(0, 0), P(6, 3), P(0, 1), P(6, 4)).X)
    End Sub

    <Fact>
    Public Sub AngleNormalisation_WrapsIntoOneTurn_SetAngtoPi2LeavesRoundingAtTheEnds()
        Assert.Equal(7 - 2 * PI, Graphic.Set0toPi2(7), 12)
        Assert.Equal(2 * PI - 1, Graphic.Set0toPi2(-1), 12)
        Assert.Equal(2 * PI, Graphic.Set0toPi2(2 * PI))                 ' a full turn is kept
        Assert.Equal(2 * PI - 1, Graphic.SetAngtoPi2(-1), 12)
        Assert.Equal(-1.0E-16, Graphic.SetAngtoPi2(-1.0E-16))
        Assert.Equal(2 * PI + 1.0E-16, Graphic.SetAngtoPi2(2 * PI + 1.0E-16))
    End Sub

    <Fact>
    Public Sub AddaPolylinetoMe_JoinsPiecesInAnyDirection_GetAreaOfTheJoinedOutline()
        ' The D outline an opening DXF gives: a 40 x 30 box, a half circle R15 on the right and
        ' a point 10 out on the left, in pieces, one of them drawn backwards. The first piece is
        ' joined into an empty polyline.
        Dim Pl As New xPolyline
        Assert.True(Pl.AddaPolylinetoMe(New xLine(-20, -15, 20, -15).ToPolyline))
        Assert.True(Pl.AddaPolylinetoMe(New xArc(20, 0, 15, -PI / 2, PI / 2).ToPolyline))
        Assert.False(Pl.AddaPolylinetoMe(New xLine(50, 50, 60, 60).ToPolyline))     ' touches no end
        Assert.True(Pl.AddaPolylinetoMe(New xLine(-20, 15, 20, 15).ToPolyline))     ' end to end
        Assert.False(Pl.ReConfirmClosed())
        Dim Tip As New xPolyline(New ArrayList From {P(-20, 15), P(-30, 0), P(-20, -15)}, New ArrayList From {0.0, 0.0})
        Assert.True(Pl.AddaPolylinetoMe(Tip))
        Assert.True(Pl.ReConfirmClosed())
        ' Box and point 1200 + 150; the half circle is flattened to chords straying at most
        ' 0.25 from it: Int(π / (2·acos(14.75/15))) = 8 chords of π/8.
        Assert.Equal(1350 + 8 * 15 * 15 / 2 * Sin(PI / 8), Pl.GetArea(), 9)
    End Sub

    <Fact>
    Public Sub Offset_ToTheSideOfAnArcsCentre_LeavesOutAnArcNarrowerThanTheOffset()
        ' Quarter arcs of R2 turning left, offset 5 to the left (Dis -5), would turn inside out, so
        ' the lines either side of the arc meet instead; a first arc is left out in the same way.
        Dim Middle As New xPolyline(New ArrayList From {P(0, 0), P(10, 0), P(12, 2), P(12, 12)}, New ArrayList From {0.0, 0.414214, 0.0})
        Dim First As New xPolyline(New ArrayList From {P(0, 0), P(2, 2), P(2, 12)}, New ArrayList From {0.414214, 0.0})
        For Each Case1 In {(Middle, {(0.0, 5.0), (7.0, 5.0), (7.0, 12.0)}), (First, {(-3.0, 2.0), (-3.0, 12.0)})}
            Assert.Equal(Case1.Item2, Case1.Item1.Offset(-5).Points.Cast(Of xPoint).Select(Function(q) (Math.Round(q.X, 3), Math.Round(q.Y, 3))))
        Next
    End Sub

    <Fact>
    Public Sub Polyline_OfOneLine_IsMeasuredAsTheLine()
        Assert.Equal(3, New xLine(0, 0, 10, 0).ToPolyline.GetPtoMeDis(P(5, 3)), 9)
    End Sub

    <Fact>
    Public Sub ApInDbx_PointLevelWithAVertexOnItsRight_IsInside()
        ' The ray from (1,0) passes the diamond's vertex (4,0), where two edges meet.
        Dim Diamond As New ArrayList From {P(0, 0), P(2, -2), P(4, 0), P(2, 2), P(0, 0)}
        Assert.True(Graphic.ApInDbx(P(1, 0), Diamond))
    End Sub

    <Fact>
    Public Sub PPAndTdToCp_ArcUnderAHalfCircle_HasItsCentreBeyondTheChord()
        ' Bulge 0.5 on a chord of 10: the arc's midpoint lies 2.5 below the chord, R = (5² + 2.5²) /
        ' (2 · 2.5) = 6.25, so the centre lies 3.75 above the chord's midpoint.
        Dim Cp As xPoint = Graphic.PPAndTdToCp(P(0, 0), P(10, 0), 0.5)
        Assert.Equal({5.0, 3.75}, {Math.Round(Cp.X, 9), Math.Round(Cp.Y, 9)})
    End Sub

    <Fact>
    Public Sub GetBevelByAng_EightPointsInterpolateRoundTheTurn_OtherTypesAreConstant()
        Dim B As New xBevel(BevelType.DynamicBevel_8Point, 0, 0.1, 0.2, 0.3, 0.4, 0.5, 0.6, 0.7, 0.25, 0.35)
        Assert.Equal(0.05, B.GetBevelByAng(PI / 8), 12)
        Assert.Equal(0.6, B.GetBevelByAng(3 * PI / 2), 12)
        Assert.Equal(0.35, B.GetBevelByAng(-PI / 8), 12)         ' between 315° (0.7) and 0° (0)
        B.Type = BevelType.DynamicBevel
        Assert.Equal(0.25, B.GetBevelByAng(1))
        B.Type = BevelType.FixationBevel
        Assert.Equal(0.35, B.GetBevelByAng(1))
    End Sub
End Class
