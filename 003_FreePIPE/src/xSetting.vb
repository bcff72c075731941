' Holds the application's user settings and stores them in Data\Setting.sav under the GetPath
' folder. Each property setter checks its value, clamping it or showing a localized message box
' taken from General.MyLanguage. The constructor loads the language names before it calls ReadMe,
' because the Language setter may fall back to the first of them. SaveMe writes the fields to
' fixed slots 0 and 4 to 9, and ReadMe reads the same slots back, so both methods must change
' together.
Imports System.Collections
Public Class xSetting
    ''' <summary>
    ''' Language names from General.GetLanguages; the shown code reads only element 0, as the
    ''' fallback when a requested language file is missing.
    ''' </summary>
    Private Lgs() As String
    Private _PipeSpace As Double = 10
    Private _MaxJoinClearance As Double = 0.25
    Private _ArrowHeadSize As Double = 10
    Private _CutSimulateSpeed As Double = 100
    Private _PolyLineSplitLen As Double = 0.5
    Private _Language As String = "Chinese"
    Private _GcodeNormalSavePath As String = ""
    Private _NoShowGcodeTypeNext As Boolean = False

    Public Sub New()
        ' Must come before ReadMe, which assigns Language, and that setter can read Lgs(0).
        Lgs = General.GetLanguages()
        Call ReadMe()
    End Sub

    Public Property PolyLineSplitLen() As Double
        Get
            Return _PolyLineSplitLen
        End Get
        Set(ByVal Value As Double)
            ' Clamps silently to the range 0.5 to 20, so 0.2 is stored as 0.5 and 35 as 20.
            _PolyLineSplitLen = Math.Max(0.5, Math.Min(20, Value))
        End Set
    End Property

    Public Property PipeSpace() As Double
        Get
            Return _PipeSpace
        End Get
        Set(ByVal Value As Double)
            ' Values of 2 or more are kept as given; smaller ones need the user's confirmation.
            If Value >= 2 Then
                _PipeSpace = Value
            Else
                If MsgBox(General.MyLanguage.GetString(11, 3, 1), MsgBoxStyle.YesNo, General.MyLanguage.GetString(11, 3, 0)) = MsgBoxResult.Yes Then
                    ' On Yes a small value is kept but floored at zero, so 1.5 stays 1.5 while -3
                    ' becomes 0; on No the spacing is reset to 2.
                    _PipeSpace = Math.Max(0, Value)
                Else
                    _PipeSpace = 2
                End If
            End If
        End Set
    End Property

    Public Property MaxJoinClearance() As Double
        Get
            Return _MaxJoinClearance
        End Get
        Set(ByVal Value As Double)
            ' Out-of-range input only triggers a warning; the clamped value below is stored
            ' anyway, so 7 warns and becomes 5.
            If Value < 0.001 Then
                MsgBox(General.MyLanguage.GetString(11, 4, 1), MsgBoxStyle.OkOnly, General.MyLanguage.GetString(11, 4, 0))
            ElseIf Value > 5 Then
                MsgBox(General.MyLanguage.GetString(11, 4, 6), MsgBoxStyle.OkOnly, General.MyLanguage.GetString(11, 4, 5))
            End If
            _MaxJoinClearance = Math.Min(Math.Max(Value, 0.001), 5)
        End Set
    End Property

    Public Property ArrowHeadSize() As Double
        Get
            Return _ArrowHeadSize
        End Get
        Set(ByVal Value As Double)
            ' Same pattern with the range 1 to 1000; for example 0.5 warns and is stored as 1.
            If Value < 1 Then
                MsgBox(General.MyLanguage.GetString(11, 5, 1), MsgBoxStyle.OkOnly, General.MyLanguage.GetString(11, 5, 0))
            ElseIf Value > 1000 Then
                MsgBox(General.MyLanguage.GetString(11, 5, 6), MsgBoxStyle.OkOnly, General.MyLanguage.GetString(11, 5, 5))
            End If
            _ArrowHeadSize = Math.Min(Math.Max(Value, 1), 1000)
        End Set
    End Property

    Public Property Language() As String
        Get
            Return _Language
        End Get
        Set(ByVal Value As String)
            ' A language is accepted only if Languages\<name>.txt exists under GetPath; otherwise
            ' Lgs(0) is used, so an unknown saved name never sticks.
            If IO.File.Exists(GetPath() & "\Languages\" & Value & ".txt") Then
                _Language = Value
            Else
                _Language = Lgs(0)
            End If
        End Set
    End Property

    Public Property CutSimulateSpeed() As Double
        Get
            Return _CutSimulateSpeed
        End Get
        Set(ByVal Value As Double)
            ' Warns outside 1 to 1000, then stores the clamped value, so 2500 becomes 1000.
            If Value < 1 Then
                MsgBox(General.MyLanguage.GetString(11, 6, 1), MsgBoxStyle.OkOnly, General.MyLanguage.GetString(11, 6, 0))
            ElseIf Value > 1000 Then
                MsgBox(General.MyLanguage.GetString(11, 6, 6), MsgBoxStyle.OkOnly, General.MyLanguage.GetString(11, 6, 5))
            End If
            _CutSimulateSpeed = Math.Min(Math.Max(Value, 1), 1000)
        End Set
    End Property

    Public Property NoShowGcodeTypeNext() As Boolean
        Get
            Return _NoShowGcodeTypeNext
        End Get
        Set(ByVal Value As Boolean)
            _NoShowGcodeTypeNext = Value
        End Set
    End Property

    Public Property GcodeNormalSavePath() As String
        Get
            Return _GcodeNormalSavePath
        End Get
        Set(ByVal Value As String)
            ' An empty string clears the default save folder; a non-empty path must be an existing
            ' directory, and otherwise the warning is shown and the previous value stays.
            If Value = "" Then
                _GcodeNormalSavePath = Value
            ElseIf IO.Directory.Exists(Value) Then
                _GcodeNormalSavePath = Value
            Else
                MsgBox(General.MyLanguage.GetString(11, 6, 11), MsgBoxStyle.Exclamation, General.MyLanguage.GetString(11, 6, 10))
            End If
        End Set
    End Property

    Public Sub SaveMe()
        Dim savefile As String = GetPath() & "\Data\Setting.sav"
        ' Ten slots, 0 to 9; slots 1 to 3 are never filled here and ReadMe never reads them.
        ' Numbers become strings by implicit conversion.
        Dim str As String() = New String(9) {}
        str(0) = _PipeSpace
        str(4) = _MaxJoinClearance
        str(5) = _ArrowHeadSize
        str(6) = _Language
        str(7) = _CutSimulateSpeed
        str(8) = _GcodeNormalSavePath
        ' The flag is saved as "1" or "0"; ReadMe treats only a value that parses to 1 as True.
        str(9) = If(_NoShowGcodeTypeNext, "1", "0")
        WriteFile(str, savefile)
    End Sub

    Public Sub ReadMe()
        Dim Savefile As String = GetPath() & "\Data\Setting.sav"
        Dim MyList As ArrayList = New ArrayList
        ' The empty Catch swallows any read or conversion error, so settings assigned before the
        ' failure keep their new values and the rest keep defaults.
        Try
            MyList = ReadFile(Savefile)
            ' A file with fewer than five entries is ignored. A file with 5 to 9 entries hits a
            ' missing index, which the Catch absorbs.
            If MyList.Count < 5 Then
                Exit Sub
            End If
            ' Values go through the property setters, so saved values are clamped again and may
            ' raise message boxes while loading. The language is read first: at the start those
            ' messages need it, and ReadMe runs again once it is loaded.
            Language = MyList(6)
            ' A non-numeric entry fails the implicit string-to-Double conversion and stops loading
            ' at this point.
            PipeSpace = MyList(0)
            MaxJoinClearance = MyList(4)
            ArrowHeadSize = MyList(5)
            CutSimulateSpeed = MyList(7)
            GcodeNormalSavePath = MyList(8)
            ' Val reads the leading number, so "1" gives True and anything else, "" included,
            ' gives False.
            NoShowGcodeTypeNext = (Val(MyList(9)) = 1)
        Catch ex As Exception
        End Try
    End Sub

End Class
