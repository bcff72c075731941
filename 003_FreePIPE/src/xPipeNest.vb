'pipe nest class
Public Class xPipeNest
    ''' <summary>
    ''' Stock materials, each carrying a Quantity; _SingnPipes is derived from this list.
    ''' </summary>
    Private _PipeMaterials As New ArrayList
    ''' <summary>
    ''' Pipes to be cut, each with its own Quantity; AutoNest reorders this list longest-first
    ''' through PipesShort.
    ''' </summary>
    Private _Pipes As New ArrayList
    ''' <summary>
    ''' One xPipeMaterial per physical stock piece (Quantity 1), each holding the pipe inserts
    ''' placed on it in its own Pipes list; SplitToSingn keeps it in step with _PipeMaterials.
    ''' </summary>
    Private _SingnPipes As New ArrayList

    Public Sub New()

    End Sub
    Public Property PipeMaterials() As ArrayList
        Get
            Return _PipeMaterials
        End Get
        Set(ByVal value As ArrayList)
            _PipeMaterials = value
            ' Assigning a new material list reconciles the single pieces at once, so their counts
            ' follow the new quantities.
            SplitToSingn()
        End Set
    End Property
    Public Function AddPipeMaterial(ByRef N_PM As xPipeMaterial) As Boolean

    End Function
    Public Property Pipes() As ArrayList
        Get
            Return _Pipes
        End Get
        Set(ByVal value As ArrayList)
            _Pipes = value
        End Set
    End Property
    Public Property SingnPipes() As ArrayList
        Get
            ' Reading this property reconciles first, so a plain read can add new empty pieces or
            ' drop pieces together with their placements.
            SplitToSingn()
            Return _SingnPipes
        End Get
        Set(ByVal value As ArrayList)
            _SingnPipes = value
        End Set
    End Property
    ''' <summary>
    ''' Length is not compared, so a pipe of any length with the same outside diameter, thickness
    ''' and material name qualifies; an empty list comes back when none match.
    ''' </summary>
    Public Function SuitablePipes(ByRef Npm As xPipeMaterial) As ArrayList
        Dim TmpAr As New ArrayList
        For Each Np As xPipe In Pipes
            If Np.OutsideDiameter = Npm.OutsideDiameter And _
                Np.Thickness = Npm.Thickness And _
                Np.Material.Name = Npm.Material.Name Then
                TmpAr.Add(Np)
            End If
        Next
        Return TmpAr
    End Function

    ''' <summary>
    ''' First pass tops up or trims the single pieces for each material, e.g. Quantity 3 with 1
    ''' matching piece adds 2, while Quantity 1 with 3 matches removes 2. Second pass drops pieces
    ''' whose outside diameter, thickness, length and material name match no material any more, such
    ''' as after a material is removed or its length changed.
    ''' </summary>
    Public Sub SplitToSingn()
        '处理单管材料
        For Each Pm As xPipeMaterial In _PipeMaterials
            Dim Num As Long = GetNumberFromSPMs(Pm)
            Dim quant As Integer = Pm.Quantity - Num
            If quant > 0 Then
                AddNumberPMInPMs(Pm, quant)
            ElseIf quant < 0 Then
                quant = Math.Abs(quant)
                RemoveNumberPMInPMs(Pm, quant)
            End If
        Next
        '处理管材数量为0的 
        For i As Integer = _SingnPipes.Count - 1 To 0 Step -1
            Dim MyPM As xPipeMaterial = _SingnPipes(i)
            Dim found As Boolean = False
            For Each Pm As xPipeMaterial In _PipeMaterials
                If MyPM.OutsideDiameter = Pm.OutsideDiameter And _
                    MyPM.Thickness = Pm.Thickness And _
                    MyPM.Length = Pm.Length And _
                    MyPM.Material.Name = Pm.Material.Name Then
                    found = True
                End If
            Next
            If Not found Then
                _SingnPipes.RemoveAt(i)
            End If
        Next
    End Sub
    '获取单管材料中相应规格的管材数量
    Private Function GetNumberFromSPMs(ByRef In_pm As xPipeMaterial) As Integer
        Dim Num As Integer = 0
        ' Length is part of the match, so pieces of the same section but different length are
        ' counted separately.
        For Each tmp_pm As xPipeMaterial In _SingnPipes
            If tmp_pm.OutsideDiameter = In_pm.OutsideDiameter And _
               tmp_pm.Thickness = In_pm.Thickness And _
               tmp_pm.Length = In_pm.Length And _
               tmp_pm.Material.Name = In_pm.Material.Name Then
                Num = Num + 1
            End If
        Next
        Return Num
    End Function
    '向单管材料添加管材
    Private Function AddNumberPMInPMs(ByRef In_pm As xPipeMaterial, ByVal Num As Integer) As Boolean
        AddNumberPMInPMs = False
        If Num > 0 Then
            For i As Integer = 1 To Num
                ' The copy has Quantity forced to 1 and its inserts cleared, so each new piece
                ' starts empty whatever the source material held.
                Dim Tmp_pm As New xPipeMaterial(In_pm)
                Tmp_pm.Quantity = 1
                Tmp_pm.Pipes.Clear()
                _SingnPipes.Add(Tmp_pm)
                AddNumberPMInPMs = True
            Next
        End If
    End Function
    '从单管材料中删除管材
    Private Function RemoveNumberPMInPMs(ByRef In_pm As xPipeMaterial, _
                    ByVal Num As Integer) As Boolean
        RemoveNumberPMInPMs = False
        ' Scanning from the end removes the most recently appended matching pieces first, along
        ' with any pipes placed on them, and stops once Num pieces are gone.
        For i As Integer = _SingnPipes.Count - 1 To 0 Step -1
            Dim Tmp_pm As xPipeMaterial = _SingnPipes(i)
            If Tmp_pm.OutsideDiameter = In_pm.OutsideDiameter And _
               Tmp_pm.Thickness = In_pm.Thickness And _
               Tmp_pm.Length = In_pm.Length And _
               Tmp_pm.Material.Name = In_pm.Material.Name Then
                _SingnPipes.RemoveAt(i)
                Num = Num - 1
                RemoveNumberPMInPMs = True

                If Num < 1 Then
                    Exit For
                End If
            End If
        Next
    End Function


    '获取已下料到npms的数量
    Private Function GetPipeNumFromNested(ByRef In_p As xPipe) As Integer
        ' Matching is by name only, so every insert on any piece whose base pipe shares the name
        ' is counted, e.g. 2 inserts on one piece and 1 on another give 3.
        Dim Num As Integer = 0
        If _SingnPipes.Count > 0 Then
            For Each Pm As xPipeMaterial In _SingnPipes
                If Pm.Pipes.Count > 0 Then
                    For Each pipein As xPipeInsert In Pm.Pipes
                        If pipein.BasePipe.Name = In_p.Name Then
                            Num = Num + 1
                        End If
                    Next
                End If
            Next
        End If
        Return Num
    End Function

    Public Function GetAllPipeNumFromNested() As Integer
        Dim Num As Integer = 0
        ' Total of all inserts across all pieces that reference a listed pipe name.
        If _Pipes.Count > 0 Then
            For Each Pi As xPipe In _Pipes
                Num = Num + GetPipeNumFromNested(Pi)
            Next
        End If
        Return Num
    End Function

    '清空npms下所有的已放置管材记录
    Private Sub ClearAllPipesFromNpms()
        If _SingnPipes.Count > 0 Then
            For Each Pm As xPipeMaterial In _SingnPipes
                ' Only the placements are discarded; the pieces themselves stay.
                Pm.Pipes.Clear()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Repeatedly picks the longest remaining pipe and moves it to a new list, e.g. lengths 300,
    ''' 800, 500 become 800, 500, 300. The comparison is strict, so among equal lengths the earlier
    ''' pipe comes first. The old ArrayList object is drained down to one item before _Pipes is
    ''' pointed at the new one.
    ''' </summary>
    Private Sub PipesShort()
        '将pipes从大到小排列
        Dim shortPipes As New ArrayList
        Dim tmpPipe, tmpPipe1 As xPipe
        Dim index As Integer
        If _Pipes.Count > 1 Then
            Do While _Pipes.Count > 1
                tmpPipe = _Pipes(0)
                index = 0
                For i As Integer = 1 To _Pipes.Count - 1
                    tmpPipe1 = _Pipes(i)
                    If tmpPipe.Length < tmpPipe1.Length Then
                        tmpPipe = tmpPipe1
                        index = i
                    End If
                Next
                shortPipes.Add(tmpPipe)
                _Pipes.RemoveAt(index)
            Loop
            shortPipes.Add(_Pipes(0))
            _Pipes = shortPipes
        End If
    End Sub

    '自动下料
    Public Sub AutoNest(Optional ByVal IsReNest As Boolean = False)
        Dim TmpPipes As New ArrayList '临时线管记录
        Dim Cnt As Integer
        Dim Pi As xPipe
        Dim PI_tmp As xPipe
        Dim PM_tmp As xPipeMaterial
        Dim NotNested As New ArrayList
        Dim PipeCountNum As Integer
        Dim Info As String = ""
        PipeCountNum = 0
        Cnt = 0
        ' Reconciling first makes the pieces match material quantities. With IsReNest all
        ' placements are cleared; otherwise pipes already placed are subtracted, so only the
        ' remainder gets nested. Nothing happens when there are no pieces.
        SplitToSingn()
        If IsReNest Then   '如果是重新下料
            ClearAllPipesFromNpms()

        End If
        '先把需要下料的线管下出来（注意是排除使用剩余线管）
        If _SingnPipes.Count > 0 Then
            ' Longest pipes go first so they claim stock before shorter ones fill the gaps left
            ' over.
            PipesShort()
            If Pipes.Count > 0 Then
                For Each Pi In Pipes
                    ' Working on a copy leaves the real pipe's Quantity untouched; e.g. Quantity 5
                    ' with 2 already placed leaves 3 to nest.
                    PI_tmp = New xPipe(Pi)
                    PI_tmp.Quantity = PI_tmp.Quantity - GetPipeNumFromNested(PI_tmp)
                    NotNested.Add(PI_tmp)
                    PipeCountNum = PipeCountNum + PI_tmp.Quantity
                Next
            End If
            ' The bar sits temporarily at index 1 of the main status strip, after the status text
            ' at index 0; its Maximum is the total count still to be placed.
            Dim ProgressBar As New Windows.Forms.ToolStripProgressBar
            ProgressBar.Minimum = 0
            ProgressBar.Maximum = PipeCountNum
            Main.StatusStrip.Items(0).Text = MyLanguage.GetString(8, 9, 0) '自动下料中，请稍候...
            Main.StatusStrip.Items.Insert(1, ProgressBar)
            Main.StatusStrip.Update()

            ' First fit: pieces are tried in list order, and each one takes every remaining pipe
            ' with the same outside diameter, thickness and material name. A pipe is placed again
            ' and again with MySet.PipeSpace spacing until AddPipeInMe refuses, then the next pipe
            ' is tried.
            For Each PM_tmp In _SingnPipes
                For Each Pi In NotNested
                    If Pi.OutsideDiameter = PM_tmp.OutsideDiameter And Pi.Thickness = PM_tmp.Thickness And Pi.Material.Name = PM_tmp.Material.Name Then
                        Do While Pi.Quantity > 0
                            If PM_tmp.AddPipeInMe(Pi, MySet.PipeSpace) Then
                                Pi.Quantity = Pi.Quantity - 1
                                Cnt = Cnt + 1
                                ProgressBar.Value = Cnt
                                Main.StatusStrip.Update()
                            Else
                                Exit Do
                            End If
                        Loop
                    End If
                Next

            Next
            ' The bar is filled, then removed so the strip holds only its status text again.
            ProgressBar.Value = PipeCountNum
            Main.StatusStrip.Items.RemoveAt(1)
            Main.StatusStrip.Items(0).Text = MyLanguage.GetString(8, 9, 1) '下料完成
            ' Any copy with Quantity left could not be placed; each is listed on its own line in a
            ' single message box.
            For Each troubleP As xPipe In NotNested
                If troubleP.Quantity > 0 Then
                    Info = Info & vbCr & troubleP.Name & "    OD:" & troubleP.OutsideDiameter & "*T:" & troubleP.Thickness & "- Material:" & troubleP.Material.Name & ", Qty:" & troubleP.Quantity
                End If
            Next


            If Not Info = "" Then
                MsgBox(MyLanguage.GetString(8, 10, 1) & Info, , MyLanguage.GetString(8, 10, 0))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes three marker-delimited sections, and an empty collection leaves its section out.
    ''' Materials are written with ToStrings(False) and single pieces with ToStrings(True), so only
    ''' the single pieces pass True.
    ''' </summary>
    Public Function ToStrings() As ArrayList
        Dim Tmp As New ArrayList
        Dim Np As xPipe
        Dim Npm As xPipeMaterial

        If _PipeMaterials.Count > 0 Then
            Tmp.Add("START_PIPE_MATERIALS")
            For Each Npm In _PipeMaterials
                Tmp.AddRange(Npm.ToStrings(False))
            Next
            Tmp.Add("END_PIPE_MATERIALS")
        End If
        If _Pipes.Count > 0 Then
            Tmp.Add("START_PIPES")
            For Each Np In _Pipes
                Tmp.AddRange(Np.ToStrings)
            Next
            Tmp.Add("END_PIPES")
        End If
        If _SingnPipes.Count > 0 Then
            Tmp.Add("START_SINGLE_PIPE_MATERIALS")
            For Each Npm In _SingnPipes
                Tmp.AddRange(Npm.ToStrings(True))
            Next
            Tmp.Add("END_SINGLE_PIPE_MATERIALS")
        End If
        Return Tmp
    End Function
    ''' <summary>
    ''' Works in two stages: lines are first grouped by trimmed section markers, and lines outside
    ''' any section are dropped. Each group is then split into START/END blocks, and each block is
    ''' parsed into a new object.
    ''' </summary>
    Public Sub FromStrings(ByRef Strs As ArrayList)
        Dim [CStr] As String
        Dim NestSort As String = ""
        Dim tmp_PMs As New ArrayList
        Dim tmp_Pipes As New ArrayList
        Dim tmpStrs As New ArrayList
        Dim tmp_SPMs As New ArrayList
        For Each [CStr] In Strs
            Dim CStr_Trim As String = Trim([CStr])
            If CStr_Trim = "START_PIPE_MATERIALS" Then
                NestSort = "Materials" : tmp_PMs = New ArrayList : Continue For
            ElseIf CStr_Trim = "END_PIPE_MATERIALS" Then
                NestSort = "" : Continue For
            ElseIf CStr_Trim = "START_PIPES" Then
                NestSort = "Pipes" : Continue For
            ElseIf CStr_Trim = "END_PIPES" Then
                NestSort = "" : Continue For
            ElseIf CStr_Trim = "START_SINGLE_PIPE_MATERIALS" Then
                NestSort = "SingleMaterials" : tmp_SPMs = New ArrayList : Continue For
            ElseIf CStr_Trim = "END_SINGLE_PIPE_MATERIALS" Then
                NestSort = "" : Continue For
            End If
            Select Case NestSort
                Case "Materials"
                    tmp_PMs.Add([CStr])
                Case "Pipes"
                    tmp_Pipes.Add([CStr])
                Case "SingleMaterials"
                    tmp_SPMs.Add([CStr])
            End Select
        Next
        ' A list is replaced only when its section had content; otherwise the current list is
        ' kept.
        If tmp_PMs.Count > 0 Then
            _PipeMaterials.Clear()
            For Each [CStr] In tmp_PMs
                Select Case [CStr]
                    Case "START_PIPE_MATERIAL"
                        tmpStrs = New ArrayList
                        tmpStrs.Add([CStr])
                    Case "END_PIPE_MATERIAL"
                        tmpStrs.Add([CStr])
                        Dim NPM As New xPipeMaterial(114.3, 5, 12000, "Q235-A", 1, "")
                        NPM.FromStrings(tmpStrs)
                        _PipeMaterials.Add(NPM)
                    Case Else
                        tmpStrs.Add([CStr])
                End Select
            Next
        End If
        ' Pipes must be loaded before the single pieces, because that pass looks them up by name.
        If tmp_Pipes.Count > 0 Then
            _Pipes.Clear()
            For Each [CStr] In tmp_Pipes
                Select Case [CStr]
                    Case "START_PIPE"
                        tmpStrs = New ArrayList
                        tmpStrs.Add([CStr])
                    Case "END_PIPE"
                        tmpStrs.Add([CStr])
                        Dim NP As New xPipe("Pipe1", 1, 114.3, 5, 1000, "Q235-A", 1, "")
                        NP.FromStrings(tmpStrs)
                        _Pipes.Add(NP)
                    Case Else
                        tmpStrs.Add([CStr])
                End Select
            Next
        End If
        '处理SingleMaterials
        If tmp_SPMs.Count > 0 Then
            _SingnPipes.Clear()
            For Each [CStr] In tmp_SPMs
                Dim CStr_Trim As String = Trim([CStr])
                Select Case CStr_Trim
                    Case "START_PIPE_MATERIAL"
                        tmpStrs = New ArrayList
                        tmpStrs.Add([CStr])
                    Case "END_PIPE_MATERIAL"
                        tmpStrs.Add([CStr])
                        Dim NPM As New xPipeMaterial(114.3, 5, 12000, "Q235-A", 1, "")
                        NPM.FromStrings(tmpStrs)
                        ' Each insert's BasePipe is pointed at the loaded xPipe of the same name,
                        ' so the inserts share objects with _Pipes. Where no name matches, the
                        ' BasePipe parsed by NPM.FromStrings is kept.
                        For Each Pi As xPipe In _Pipes
                            For Each Pii As xPipeInsert In NPM.Pipes
                                If Pii.BasePipe.Name = Pi.Name Then
                                    Pii.BasePipe = Pi
                                End If
                            Next
                        Next

                        _SingnPipes.Add(NPM)
                    Case Else
                        tmpStrs.Add([CStr])
                End Select
            Next
        End If
    End Sub
    '保存
    Public Sub SaveMe(Optional ByVal FileName As String = "")
        Dim Tmp As New ArrayList

        ' SaveMe and ReadMe form a round trip through ToStrings and FromStrings, so both sides
        ' must keep the same markers.
        Tmp = ToStrings()
        WriteFile(Tmp, FileName)
    End Sub

    Public Sub ReadMe(Optional ByVal FileName As String = "")
        Dim Tmp As New ArrayList
        Tmp = ReadFile(FileName)
        FromStrings(Tmp)
    End Sub

End Class
