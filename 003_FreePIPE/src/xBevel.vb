' Stores bevel angles in one of three modes: one dynamic value, eight values at 45-degree steps,
' or one fixation value, with Type choosing which is used. GetBevelByAng returns the value for the
' active mode and interpolates linearly between the eight points. ToStrings writes a tagged line
' block that FromStrings reads back; FromStrings buffers the lines between the 8-point markers and
' parses them when the end marker arrives. The property setters cap values at PI/4, but the
' constructors and FromStrings write the fields directly without that cap.
Imports System.Math

Public Class xBevel
    Protected _Type As BevelType
    ''' <summary>
    ''' Index i holds the bevel for angle i*45 degrees, matching the constructor parameters Bevel_0
    ''' to Bevel_315 and the segments in GetBevelByAng.
    ''' </summary>
    Private _Bevels(7) As Double
    Private _D_Bevel As Double
    Private _F_Bevel As Double
    Public Note As String = ""
    Public Sub New(Optional ByVal Type_ As BevelType = BevelType.DynamicBevel, Optional ByVal Bevel_0 As Double = 0, Optional ByVal Bevel_45 As Double = 0, Optional ByVal Bevel_90 As Double = 0, Optional ByVal Bevel_135 As Double = 0, Optional ByVal Bevel_180 As Double = 0, Optional ByVal Bevel_225 As Double = 0, Optional ByVal Bevel_270 As Double = 0, Optional ByVal Bevel_315 As Double = 0, Optional ByVal D_Bevel_ As Double = 0, Optional ByVal F_Bevel_ As Double = 0)
        _Type = Type_
        _Bevels(0) = Bevel_0
        _Bevels(1) = Bevel_45
        _Bevels(2) = Bevel_90
        _Bevels(3) = Bevel_135
        _Bevels(4) = Bevel_180
        _Bevels(5) = Bevel_225
        _Bevels(6) = Bevel_270
        _Bevels(7) = Bevel_315
        _D_Bevel = D_Bevel_
        _F_Bevel = F_Bevel_
    End Sub
    ''' <summary>
    ''' Copies element by element into this instance's own array, so later changes to either
    ''' object's Bevels do not affect the other.
    ''' </summary>
    Public Sub New(ByVal N_Bevel As xBevel)
        _Type = N_Bevel.Type
        _Bevels(0) = N_Bevel.Bevels(0)
        _Bevels(1) = N_Bevel.Bevels(1)
        _Bevels(2) = N_Bevel.Bevels(2)
        _Bevels(3) = N_Bevel.Bevels(3)
        _Bevels(4) = N_Bevel.Bevels(4)
        _Bevels(5) = N_Bevel.Bevels(5)
        _Bevels(6) = N_Bevel.Bevels(6)
        _Bevels(7) = N_Bevel.Bevels(7)
        _D_Bevel = N_Bevel.D_Bevel
        _F_Bevel = N_Bevel.F_Bevel
    End Sub
    Public Property Type() As BevelType
        Get
            Return _Type
        End Get
        Set(ByVal Value As BevelType)
            _Type = Value
        End Set
    End Property
    Public Property Bevels() As Double()
        Get
            ' Returns the internal array itself, so writing into the result changes this object
            ' directly and skips the PI/4 cap.
            Return _Bevels
        End Get
        Set(ByVal Value As Double())
            ' The array takes Value's length, and other methods read indices 0 to 7, so Value is
            ' expected to hold eight entries. Only the upper end is capped: 1.0 is stored as about
            ' 0.785, and negative values pass through unchanged.
            ReDim _Bevels(Value.Count - 1)
            For i As Long = 0 To Value.Count - 1
                _Bevels(i) = Math.Min(Value(i), Math.PI / 4)
            Next
        End Set
    End Property
    Public Property D_Bevel() As Double
        Get
            Return _D_Bevel
        End Get
        Set(ByVal Value As Double)
            ' Caps at PI/4 only; values below the cap, including negatives, are kept as given.
            _D_Bevel = Math.Min(Value, Math.PI / 4)
        End Set
    End Property
    Public Property F_Bevel() As Double
        Get
            Return _F_Bevel
        End Get
        Set(ByVal Value As Double)
            _F_Bevel = Math.Min(Value, Math.PI / 4)
        End Set
    End Property


    ''' <summary>
    ''' Point values get 1-based suffixes (DYNAMIC_BEVEL_1P to DYNAMIC_BEVEL_8P) for array indices 0
    ''' to 7. All three mode sections are written whatever the current Type is.
    ''' </summary>
    Public Function ToStrings() As ArrayList
        Dim Strs As New ArrayList : Dim i As Integer
        Strs.Add("START_BEVEL")
        Strs.Add("BEVEL_TYPE:" & _Type.ToString())
        Strs.Add("NOTE:" & Note)
        Strs.Add("START_DYNAMIC_BEVEL")
        Strs.Add("DYNAMIC_BEVEL:" & _D_Bevel.ToString)
        Strs.Add("END_DYNAMIC_BEVEL")
        Strs.Add("START_DYNAMIC_BEVEL_8P")
        For i = 0 To 7
            Strs.Add("DYNAMIC_BEVEL_" & i + 1 & "P:" & _Bevels(i).ToString)
        Next
        Strs.Add("END_DYNAMIC_BEVEL_8P")
        Strs.Add("START_FIXATION_BEVEL")
        Strs.Add("FIXATION_BEVEL:" & _F_Bevel.ToString)
        Strs.Add("END_FIXATION_BEVEL")
        Strs.Add("END_BEVEL")
        Return Strs
    End Function
    ''' <summary>
    ''' Lines are matched whole. START_BEVEL, END_BEVEL and the other section markers reach Case
    ''' Else without a matching key and are ignored. Fields that are absent from the input keep
    ''' their current values.
    ''' </summary>
    Public Sub FromStrings(ByVal Strs As ArrayList)
        Dim SubStrs(), Str, Temp As String : Dim TempStrs As New ArrayList : Dim Edit As String = ""
        For Each Str In Strs
            Select Case Str
                Case "START_DYNAMIC_BEVEL_8P" 'Start of Dynamic Bevel 8Point
                    TempStrs = New ArrayList
                    Edit = "DB8P"
                Case "END_DYNAMIC_BEVEL_8P" 'End of Dynamic Bevel 8Point
                    ' The buffered lines are read by position, not by key, so there must be at
                    ' least eight lines between the markers. Each value is the text after the
                    ' first colon.
                    For i As Integer = 0 To 7
                        SubStrs = Split(TempStrs(i), ":")
                        If SubStrs.Count > 1 Then _Bevels(i) = Val(SubStrs(1))
                    Next
                    Edit = ""
                Case ""
                    'Do Nothing
                Case Else
                    If Edit = "" Then
                        SubStrs = Split(Str, ":")
                        Temp = SubStrs(0)
                        Select Case Temp
                            Case "BEVEL_TYPE"
                                If SubStrs.Count > 1 Then
                                    Temp = SubStrs(1)
                                    ' An unrecognised type name leaves _Type unchanged.
                                    If Temp = "DynamicBevel" Then _Type = BevelType.DynamicBevel _
                                    Else If Temp = "DynamicBevel_8Point" Then _Type = BevelType.DynamicBevel_8Point _
                                    Else If Temp = "FixationBevel" Then _Type = BevelType.FixationBevel
                                End If
                            Case "NOTE"
                                ' Takes everything after "NOTE:" rather than SubStrs(1), so colons
                                ' in the note survive: "NOTE:a:b" gives "a:b".
                                If SubStrs.Count > 1 Then Note = Mid(Str, Len(Temp) + 2)
                            Case "DYNAMIC_BEVEL"
                                ' Val reads the leading number and ignores trailing text, so
                                ' "0.5x" gives 0.5.
                                _D_Bevel = Val(SubStrs(1))
                            Case "FIXATION_BEVEL"
                                _F_Bevel = Val(SubStrs(1))
                        End Select
                    Else
                        TempStrs.Add(Str)
                    End If
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Example: with _Bevels(0)=0.1, _Bevels(1)=0.3 and InAng=PI/8, the first segment gives
    ''' 0.1+0.2*(PI/8)/(PI/4)=0.2. Each segment covers PI/4 and runs from one point toward the next.
    ''' </summary>
    Public Function GetBevelByAng(Optional ByVal InAng As Double = 0) As Double
        Dim RTV As Double = 0
        ' Every interpolation segment below assumes the angle that comes back from Set0toPi2.
        InAng = Set0toPi2(InAng)
        Select Case Type
            Case BevelType.DynamicBevel_8Point
                If InAng >= 0 And InAng < PI / 4 Then
                    RTV = _Bevels(0) + (_Bevels(1) - _Bevels(0)) * InAng / (PI / 4)
                ElseIf InAng >= PI / 4 And InAng < PI / 2 Then
                    RTV = _Bevels(1) + (_Bevels(2) - _Bevels(1)) * (InAng - PI / 4) / (PI / 4)
                ElseIf InAng >= PI / 2 And InAng < 3 * PI / 4 Then
                    RTV = _Bevels(2) + (_Bevels(3) - _Bevels(2)) * (InAng - PI / 2) / (PI / 4)
                ElseIf InAng >= 3 * PI / 4 And InAng < PI Then
                    RTV = _Bevels(3) + (_Bevels(4) - _Bevels(3)) * (InAng - 3 * PI / 4) / (PI / 4)
                ElseIf InAng >= PI And InAng < 5 * PI / 4 Then
                    RTV = _Bevels(4) + (_Bevels(5) - _Bevels(4)) * (InAng - PI) / (PI / 4)
                ElseIf InAng >= 5 * PI / 4 And InAng < 3 * PI / 2 Then
                    RTV = _Bevels(5) + (_Bevels(6) - _Bevels(5)) * (InAng - 5 * PI / 4) / (PI / 4)
                ElseIf InAng >= 3 * PI / 2 And InAng < 7 * PI / 4 Then
                    RTV = _Bevels(6) + (_Bevels(7) - _Bevels(6)) * (InAng - 3 * PI / 2) / (PI / 4)
                Else
                    ' Covers any angle not caught above and wraps from the 315-degree point back
                    ' to _Bevels(0).
                    RTV = _Bevels(7) + (_Bevels(0) - _Bevels(7)) * (InAng - 7 * PI / 4) / (PI / 4)
                End If
            Case BevelType.DynamicBevel
                RTV = _D_Bevel
            Case BevelType.FixationBevel
                RTV = _F_Bevel
        End Select
        Return RTV
    End Function
    ''' <summary>
    ''' Returns True only when Type matches and the field for that Type matches exactly, using
    ''' Double equality. The other stored fields are not compared.
    ''' </summary>
    Public Function CompareWithBevel(ByRef In_Bevel As xBevel) As Boolean
        Dim RTV As Boolean = False : Dim i As Integer
        If _Type = In_Bevel.Type Then
            Select Case Type
                Case BevelType.DynamicBevel_8Point
                    RTV = True
                    For i = 0 To 7
                        ' And, not AndAlso, so all eight pairs are compared even after one
                        ' differs; any mismatch leaves RTV False.
                        RTV = RTV And (_Bevels(i) = In_Bevel.Bevels(i))
                    Next
                Case BevelType.DynamicBevel
                    If _D_Bevel = In_Bevel.D_Bevel Then RTV = True
                Case BevelType.FixationBevel
                    If _F_Bevel = In_Bevel.F_Bevel Then RTV = True
            End Select
        End If
        Return RTV
    End Function
End Class
