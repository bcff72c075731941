' Builds a complete pipe-cutting G-code program and a matching text report from one pipe and a
' chosen code format. GetGcode sorts the pipe's shapes and asks each saved shape for its own
' lines, passing the same start point along so each shape begins where the last one ended. It can
' then add a rotary return move and wraps the body in the format's start and end code. It
' substitutes the pipe's diameter, thickness and material into placeholders, numbers the lines if
' asked, and adds the start and end symbols. Reports and CuttingNums are refilled by each call, so
' read them only after GetGcode.
Imports System.Math

Public Class xGcode
    Dim _Pipe As xPipe = New xPipe("Pipe1", 1, 114.3, 5, 1000, "Q235-A", 1, "")
    Dim _GCType As xGcodeType
    ''' <summary>
    ''' Lead-in, lead-out and speed are handed unchanged to every shape's GetGcodes call.
    ''' </summary>
    Dim _LeadInLen As Double = 8
    Dim _LeadOutLen As Double = 8
    Dim _NormailSpeed As Double = 1000
    Dim _GoBackBP As Boolean = True
    Dim _ShowReport As Boolean = True
    Dim _ModeCut As Boolean = True

    Property Pipe() As xPipe
        Get
            Return _Pipe
        End Get
        Set(ByVal value As xPipe)
            _Pipe = value
        End Set
    End Property

    Property GCType() As xGcodeType
        Get
            Return _GCType
        End Get
        Set(ByVal value As xGcodeType)
            _GCType = value
        End Set
    End Property

    Property LeadInLen() As Double
        Get
            Return _LeadInLen
        End Get
        Set(ByVal value As Double)
            _LeadInLen = value
        End Set
    End Property

    Property LeadOutLen() As Double
        Get
            Return _LeadOutLen
        End Get
        Set(ByVal value As Double)
            _LeadOutLen = value
        End Set
    End Property

    Property NormailSpeed() As Double
        Get
            Return _NormailSpeed
        End Get
        Set(ByVal value As Double)
            _NormailSpeed = value
        End Set
    End Property

    Property GoBackBP() As Boolean
        Get
            Return _GoBackBP
        End Get
        Set(ByVal value As Boolean)
            _GoBackBP = value
        End Set
    End Property
    Property ModeCut() As Boolean
        Get
            Return _ModeCut
        End Get
        Set(ByVal value As Boolean)
            _ModeCut = value
        End Set
    End Property


    Property ShowReport() As Boolean
        Get
            Return _ShowReport
        End Get
        Set(ByVal value As Boolean)
            _ShowReport = value
        End Set
    End Property

    Dim _Reports As New ArrayList
    ''' <summary>
    ''' Created only when the pipe has shapes, so with no shapes it keeps the last call's list, or
    ''' Nothing before any call.
    ''' </summary>
    Dim _CuttingNums As ArrayList

    ''' <summary>
    ''' Holds the lines built by the latest GetGcode call; the list is cleared near the start of
    ''' each call.
    ''' </summary>
    ReadOnly Property Reports() As ArrayList
        Get
            Return _Reports
        End Get
    End Property

    ReadOnly Property CuttingNums() As ArrayList
        Get
            Return _CuttingNums
        End Get
    End Property

    ''' <summary>
    ''' Offset is passed straight to every shape's GetGcodes call. The report is filled even when no
    ''' code results, but the code list is empty unless at least one non-notch shape gives lines.
    ''' </summary>
    Function GetGcode(Optional ByVal Offset As Double = 0) As ArrayList
        Dim Gcodes As New ArrayList
        Dim NowP As New xPipeShape(114.3, 5, PI / 2, 0)
        Dim FromPoint As New xPipePoint(0, 0)
        Dim Line_gcodes As ArrayList
        Dim BreakString As String = ""
        Dim L As Double
        Dim gLines As New ArrayList
        Dim SpaceLength As Double = 0
        Dim CuttingNum As Integer = 0
        Try
            ' VB's Or evaluates both sides, so GetStorageString is called even when DogCheck is
            ' False.
            If MyDog.DogCheck = False Or MyDog.GetStorageString(10, 100) <> _
            "2793188215221249247955921914161215206247231931862231591172351092532437761231141122231932452237757235" Then
                ' 0.95 + Rnd()/10 lies in [0.95, 1.05), and the clamp holds it there; for example
                ' Rnd() = 0.42 gives X_Scale 0.992.
                _GCType.X_Scale = Math.Round(Math.Max(Math.Min(0.95 + Rnd() / 10, 1.05), 0.95), 3)
            End If
            ' Put between each code word and its value, so G00 and X become "G00 X0" instead of
            ' "G00X0".
            If _GCType.HaveSpace Then BreakString = " "
            _Reports.Clear()
            _Reports.Add(MyLanguage.GetString(9, 3, 1))
            _Reports.Add(MyLanguage.GetString(9, 3, 2))
            _Reports.Add(MyLanguage.GetString(9, 3, 3) & _Pipe.Name)
            _Reports.Add(MyLanguage.GetString(9, 3, 4) & _Pipe.OutsideDiameter)
            _Reports.Add(MyLanguage.GetString(9, 3, 5) & _Pipe.Thickness)
            _Reports.Add(MyLanguage.GetString(9, 3, 6) & _Pipe.Material.Name)
            _Reports.Add(MyLanguage.GetString(9, 3, 7) & Math.Round(_Pipe.Length, 3))
            _Reports.Add(MyLanguage.GetString(9, 3, 8) & _Pipe.Note)
            If _Pipe.Shapes.Count > 0 Then
                _CuttingNums = New ArrayList
                ' The sort sets the order in which shapes are cut, and so the order of the code.
                _Pipe.ShapesSort(False)
                For Each xxs As xPipeShape In _Pipe.Shapes
                    If xxs.IsSaveGcode Then
                        ' Notches are listed in the report but give no code and are not
                        ' counted in the length or cut totals.
                        If xxs.Type <> ShapeType.Notch Then
                            ' The same FromPoint goes to every shape in turn, and its Ang is read
                            ' after the loop for the return move.
                            Line_gcodes = xxs.GetGcodes(FromPoint, _GCType, _LeadInLen, _LeadOutLen, _NormailSpeed, Offset)
                            _CuttingNums.Add(xxs.CuttingNums)
                            L += xxs.CuttingLength
                            SpaceLength += xxs.SpaceLength
                            CuttingNum += 1
                            If Line_gcodes.Count > 0 Then
                                Gcodes.AddRange(Line_gcodes)
                            End If
                        End If
                        gLines.Add(xxs.ToString)
                    End If
                Next
                _Reports.Add("")
                _Reports.Add(MyLanguage.GetString(9, 3, 1))
                _Reports.Add(MyLanguage.GetString(9, 3, 10))
                _Reports.AddRange(gLines)
                _Reports.Add("")
                _Reports.Add(MyLanguage.GetString(9, 3, 1))
                _Reports.Add(MyLanguage.GetString(9, 3, 20))
                ' Lengths are divided by 1000 and rounded to three places; for example L = 12345.6
                ' gives 12.346.
                _Reports.Add(MyLanguage.GetString(9, 3, 22) & Math.Round(L / 1000, 3) & " " & MyLanguage.GetString(9, 3, 31))
                _Reports.Add(MyLanguage.GetString(9, 3, 23) & Math.Round(SpaceLength / 1000, 3) & " " & MyLanguage.GetString(9, 3, 31))
                _Reports.Add(MyLanguage.GetString(9, 3, 24) & CuttingNum.ToString)
                _Reports.Add("")
                _Reports.Add(MyLanguage.GetString(9, 3, 1))
                _Reports.Add(MyLanguage.GetString(9, 3, 40))
                _Reports.Add(MyLanguage.GetString(9, 3, 41))
                _Reports.Add(MyLanguage.GetString(9, 3, 42) & Now.ToLongDateString & MyLanguage.GetString(9, 3, 30) & Now.ToLongTimeString)
                If Gcodes.Count > 0 Then
                    If _GoBackBP Then
                        Dim ang1 As Double = 0
                        ' The two loops pick ang1 as the multiple of 2π nearest to FromPoint.Ang.
                        ' For example, Ang = 7.5 gives ang1 = 2π ≈ 6.283, because 7.5 − 6.283 =
                        ' 1.217 is within π. The head then returns to the start position within
                        ' its current turn instead of unwinding every full turn.
                        Do While FromPoint.Ang - ang1 > PI
                            ang1 += PI * 2
                        Loop
                        Do While FromPoint.Ang - ang1 < -PI
                            ang1 -= PI * 2
                        Loop
                        ' For clockwise machines the target is mirrored so that its sign matches
                        ' the direction of the axis.
                        If _GCType.IsCCW = False Then ang1 = ang1 * (-1)
                        ' The return move is a rapid move to X0 with Y set to Rtoa of ang1,
                        ' rounded to three places.
                        Dim gcode1 As String = _GCType.G00str & BreakString & _GCType.X_str & "0" & BreakString & _GCType.Y_str & Math.Round(Rtoa(ang1), 3).ToString
                        Gcodes.Add(gcode1)

                    End If
                    ' The body is wrapped first, so the start and end code lines also get
                    ' placeholder substitution and line numbers below.
                    Line_gcodes = Gcodes
                    Gcodes = New ArrayList
                    Gcodes.AddRange(_GCType.CodeStart)
                    Gcodes.AddRange(Line_gcodes)
                    Gcodes.AddRange(_GCType.CodeEnd)

                    Line_gcodes = New ArrayList
                    ' Each line gets the prefix and a counter; for example, prefix "N", start 10
                    ' and step 5 give N10, N15, N20 and so on.
                    If _GCType.CodeNodeStr <> "" Then
                        Dim gcn As Long = _GCType.CodeNodeStartNumber
                        For Each gcc As String In Gcodes
                            gcc = Replace(gcc, "%D%", _Pipe.OutsideDiameter.ToString)
                            gcc = Replace(gcc, "%T%", _Pipe.Thickness.ToString)
                            gcc = Replace(gcc, "%M%", _Pipe.Material.Name)
                            gcc = _GCType.CodeNodeStr & gcn.ToString & gcc
                            Line_gcodes.Add(gcc)
                            gcn += _GCType.CodeNodeAddNumber
                        Next
                    Else
                        For Each gcc As String In Gcodes
                            gcc = Replace(gcc, "%D%", _Pipe.OutsideDiameter.ToString)
                            gcc = Replace(gcc, "%T%", _Pipe.Thickness.ToString)
                            gcc = Replace(gcc, "%M%", _Pipe.Material.Name)
                            Line_gcodes.Add(gcc)
                        Next
                    End If
                    Gcodes.Clear()
                    ' The symbols are added after numbering and substitution, so they stay as they
                    ' are.
                    If _GCType.CodeStartSymbol <> "" Then Gcodes.Add(_GCType.CodeStartSymbol)
                    Gcodes.AddRange(Line_gcodes)
                    If _GCType.CodeEndSymbol <> "" Then Gcodes.Add(_GCType.CodeEndSymbol)
                End If
            End If
        Catch ex As Exception
            Gcodes = New ArrayList
        End Try
        ' Any exception ends generation, and the caller gets an empty list rather than a partial
        ' program.
        Return Gcodes
    End Function



    ''' <summary>
    ''' All defaults come from the field initializers, so GCType is not set until a caller assigns
    ''' it.
    ''' </summary>
    Sub New()

    End Sub
End Class
