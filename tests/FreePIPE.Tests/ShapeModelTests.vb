Public Class ShapeModelTests
    Private Const R As Double = 57.15      ' outer radius of a 114.3 x 5 pipe
    Private Const Ri As Double = 52.15     ' its inner radius

    Private Shared Function Dis(ByVal L As ArrayList) As IEnumerable(Of Double)
        Return L.Cast(Of xPipePoint).Select(Function(p) p.Dis)
    End Function
    Private Shared Function Line(ParamArray AngDis() As Double) As ArrayList
        Dim L As New ArrayList
        For i As Integer = 0 To AngDis.Length - 1 Step 2
            L.Add(New xPipePoint(AngDis(i), AngDis(i + 1)))
        Next
        Return L
    End Function

    <Fact>
    Public Sub Sit_EqualPipesSquare_SaddleIsAsDeepAsTheBranchRadius()
        ' Branch 114.3 x 5 on a 114.3 x 5 main pipe at 90°: s = √(R² - (r·cos t)²), so the outer
        ' line runs from 0 (the sides, t = 0) to R (the crown); the inner one (r = 52.15 on the
        ' same outer surface) from √(57.15² - 52.15²) = √546.5 = 23.377 to R.
        Dim S As New xSit(114.3, 5, PI / 2, 0, PenetrationType.Sit, 114.3, 5, PI / 2, 0)
        Dim Ls As ArrayList = S.CreateOutPutLines(PI / 180)
        Assert.Equal(361, CType(Ls(0), ArrayList).Count)
        Assert.Equal(0, Dis(Ls(0)).Min(), 6)
        Assert.Equal(R, Dis(Ls(0)).Max(), 6)
        Assert.Equal(23.377339, Dis(Ls(1)).Min(), 5)
        Assert.Equal(R, CType(Ls(0)(90), xPipePoint).Dis, 6)   ' the crown lies at Rotation
    End Sub

    <Fact>
    Public Sub Penetration_EqualPipesSquare_HoleIsBranchLongAndHalfTheCircumferenceWide()
        ' Cutin: the hole follows the branch outside (r = R) on both surfaces, Dis = 200 ± R and
        ' the angle Rotation ± π/2 where the branch side grazes the main pipe.
        Dim H As New xPenetration(114.3, 5, PI / 2, 200, PenetrationType.Cutin, 114.3, 5, PI / 2, 0)
        Dim Outer As ArrayList = H.OutPutLines(1)(0)
        Assert.Equal(200 - R, Dis(Outer).Min(), 6)
        Assert.Equal(200 + R, Dis(Outer).Max(), 6)
        Assert.Equal(0, Outer.Cast(Of xPipePoint).Min(Function(p) p.Ang), 6)
        Assert.Equal(PI, Outer.Cast(Of xPipePoint).Max(Function(p) p.Ang), 6)
    End Sub

    <Fact>
    Public Sub Sit_AndPenetration_OfOneJoint_Mate()
        ' CutType Penetration: the branch's inner edge lies on the main pipe's inner surface, where
        ' the hole's inner line runs. Branch 60.3 x 4 at 60° on 114.3 x 5, offset 10.
        Dim S As New xSit(60.3, 4, PI / 2, 0, PenetrationType.Penetration, 114.3, 5, PI / 3, 10)
        Dim H As New xPenetration(114.3, 5, PI / 2, 0, PenetrationType.Penetration, 60.3, 4, PI / 3, 10)
        Dim Hole As ArrayList = H.OutPutLines(0.5)(1)
        For Each Pb As xPipePoint In CType(S.CreateOutPutLines(PI / 18)(1), ArrayList)
            ' The branch point in the main pipe's frame: along the main axis x, aside y, up z.
            Dim t As Double = Pb.Ang - S.Rotation + PI / 2, rb As Double = 26.15, a As Double = PI / 3
            Dim x As Double = Pb.Dis * Cos(a) + rb * Sin(t) * Sin(a)
            Dim y As Double = 10 + rb * Cos(t)
            Dim z As Double = Pb.Dis * Sin(a) - rb * Sin(t) * Cos(a)
            Assert.Equal(Ri, Sqrt(y * y + z * z), 6)
            Dim Ang As Double = H.Rotation + Atan2(y, z)
            Assert.InRange(Hole.Cast(Of xPipePoint).Min(Function(p) Sqrt(((p.Ang - Ang) * Ri) ^ 2 + (p.Dis - x) ^ 2)), 0, 0.5)
        Next
    End Sub

    <Fact>
    Public Sub SetLinesAng_StartsTheNearestTurnFromNowP_InnerFollowsOuter()
        Dim Outer As ArrayList = Line(0.1, 0, 0.3, 0)
        Dim Inner As ArrayList = Line(0.12, 0, 6.3, 0)
        Dim S As New xPipeShape()
        S.SetLinesAng(New ArrayList From {Outer, Inner}, New xPipePoint(2 * PI + 0.05, 0))
        Assert.Equal({0.1 + 2 * PI, 0.3 + 2 * PI}, Outer.Cast(Of xPipePoint).Select(Function(p) p.Ang))
        Assert.Equal({0.12 + 2 * PI, 6.3}, Inner.Cast(Of xPipePoint).Select(Function(p) p.Ang))
    End Sub

    <Fact>
    Public Sub DeleteFutilityPoint_DropsRepeatsAndRunsOnlyWhenBothListsAgree()
        Dim L1 As ArrayList = Line(0, 0, 0, 0, 1, 1, 2, 2, 3, 1)
        Dim L2 As ArrayList = Line(0, 0, 0, 0, 1, 1, 2, 3, 3, 1)
        Dim S As New xPipeShape()
        S.DeleteFutilityPoint(L1, L2)
        Assert.Equal({0.0, 1, 2, 3}, L1.Cast(Of xPipePoint).Select(Function(p) p.Ang))
        Assert.Equal(4, L2.Count)
    End Sub

    <Fact>
    Public Sub TorchAnglesAndFeed_FollowTheGeometry()
        Dim S As New xPipeShape(114.3, 5)
        ' Inner point 0.01 rad further round: atan2(52.15·sin 0.01, 57.15 - 52.15·cos 0.01).
        Assert.Equal(0.103869, S.OutAngAndInAngToCang(1, 1.01), 6)
        Assert.Equal(0, S.OutAngAndInAngToCang(1, 1), 9)
        Assert.Equal(1, S.GetAngleDifferenceNum(New xPipePoint(0, 0), New xPipePoint(0, 1), New xPipePoint(0, 2)), 9)
        Assert.Equal(0.75, S.GetAngleDifferenceNum(New xPipePoint(0, 0), New xPipePoint(0, 10), New xPipePoint(10 / R, 10)), 9)
        Assert.True(S.IsCCW(Line(0, 0, 0, 1, 1, 1, 1, 0)))      ' (Dis, Ang): (0,0) (1,0) (1,1) (0,1)
        Assert.False(S.IsCCW(Line(1, 0, 1, 1, 0, 1, 0, 0)))
    End Sub

    <Fact>
    Public Sub Bevel_SetInTheEditor_ChangesTheSitLines()
        ' A 30° dynamic bevel moves the outer line Thickness·tan 30° = 2.887 into the body beyond
        ' the further of the two surfaces (ToStart).
        Dim S As New xSit(114.3, 5, PI / 2, 0, PenetrationType.Sit, 114.3, 5, PI / 2, 0)
        Dim Plain As ArrayList = S.OutPutLinesWithBevel(PI / 90, False, 0)
        S.Bevel = New xBevel(BevelType.DynamicBevel, D_Bevel_:=PI / 6)
        Dim Bev As ArrayList = S.OutPutLinesWithBevel(PI / 90, False, 0)
        Dim Far As Double = Max(CType(Plain(0)(0), xPipePoint).Dis, CType(Plain(1)(0), xPipePoint).Dis)
        Assert.Equal(Far + 5 * Tan(PI / 6), CType(Bev(0)(0), xPipePoint).Dis, 9)
    End Sub

    <Fact>
    Public Sub EndCut_WithTwoNotches_CutsEachAsWideAsTheSlotOnEitherSurface()
        ' 30 mm slots 30 deep at 90° and 270° in a square cut: each spans ±asin(15 / r) round the
        ' surface of radius r, the outer line (0) on R and the inner one (1) on Ri, so the lines
        ' come to hold different numbers of points.
        Dim Cut As New xEndcut(114.3, 5, PI / 2, 1000, 0)
        Cut.AddNotchToMe(New xNotch(114.3, 5, PI / 2, 970, 30, DirectorType.ToStart))
        Cut.AddNotchToMe(New xNotch(114.3, 5, 3 * PI / 2, 970, 30, DirectorType.ToStart))
        Dim Ls As ArrayList = Cut.OutPutLines(PI / 180)
        For Each Surface In {(0, R), (1, Ri)}
            Dim Points As List(Of xPipePoint) = CType(Ls(Surface.Item1), ArrayList).Cast(Of xPipePoint).ToList()
            Assert.Equal(2 * PI, Points.Last().Ang, 9)                ' each line still runs the whole turn
            Dim Angs = Points.Where(Function(p) p.Dis = 970).Select(Function(p) p.Ang).ToList()
            For Each Rot As Double In {PI / 2, 3 * PI / 2}
                Dim Slot = Angs.Where(Function(a) Abs(a - Rot) < 0.5).ToList()
                Assert.Equal(Rot - Asin(15 / Surface.Item2), Slot.Min(), 9)
                Assert.Equal(Rot + Asin(15 / Surface.Item2), Slot.Max(), 9)
            Next
        Next
    End Sub

    <Fact>
    Public Sub Opening_MovedAcrossThePipe_IsCutWhereItFitsInTheWall_ElseRefused()
        ' A 40 x 20 rectangle drawn 20 to 40 across, moved back by an offset of 30, spans -10 to
        ' 10 from the axis, well inside the wall; with an offset of -20 it reaches 60, past it.
        General.StartUp()                   ' the refusal's message is in the language file
        Dim Op As New xOpen(114.3, 5, PI / 2, 500, 30)
        Op.SetRectangleForOpen(0, 30, 40, 20)
        Assert.False(Graphic.Isconterclockwise(New ArrayList(Op.Shape.Points)))    ' kept clockwise
        Using Answers As New MessageAnswer(Windows.Forms.DialogResult.OK)
            Assert.NotEmpty(CType(Op.OutPutLines(1)(0), ArrayList))
            Assert.Empty(Answers.Titles)
            Op.OffsetDis = -20
            Assert.Empty(CType(Op.OutPutLines(1)(0), ArrayList))
            Assert.Single(Answers.Titles)
        End Using
    End Sub
End Class
