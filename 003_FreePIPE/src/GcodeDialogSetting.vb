' Holds G-code settings: lead-in and lead-out switches and lengths, several on/off flags, a kerf
' width, and the index of a chosen G-code type file. The constructor first loads saved values from
' GcodeDialogSetting.ini in the program path through ReadMe. It then lists the names of the *.txt
' files in the GcodeType folder. SaveMe writes the same nine values back in the same order that
' ReadMe reads them. Each flag has a string twin that maps it to "1" or "0" so it can be stored as
' one line of text, and SelectGcodeType turns the clamped index into a full file path.
Imports System.IO
Public Class GcodeDialogSetting
    Private _LeadInOnOff As Boolean = True
    Private _LeadInLen As Double = 8
    Private _LeadOutOnOff As Boolean = True
    Private _LeadOutLen As Double = 8
    Private _GoBackBP As Boolean = True
    Private _ModeCut As Boolean = True
    Private _ShowReport As Boolean = True
    Private _GcodeTypes As New ArrayList
    Private _SelectGcodeTypeNum As Integer = 0
    Private _KerfWidth As Double = 0

    Public Sub New()
        Try
            ' ReadMe runs before the list is filled here, but its assignment to SelectGcodeTypeNum
            ' goes through GcodeTypes, which loads the list while it is empty, so the saved index
            ' is clamped against the real file count.
            ReadMe()

            Dim AllGcodeTypes As New ArrayList
            AllGcodeTypes = General.GetAllFiles(General.GetPath() + "\GcodeType", "*.txt")
            ' Clearing first stops each name being added twice after ReadMe has already filled the
            ' list.
            _GcodeTypes.Clear()
            For Each AFileName As String In AllGcodeTypes
                Dim AInfo As New FileInfo(AFileName)
                ' Only the bare file name is kept; SelectGcodeType adds the folder back when it
                ' builds the path.
                _GcodeTypes.Add(AInfo.Name)
            Next
        Catch ex As Exception
        End Try
    End Sub
    Public Property LeadInONOFF() As Boolean
        Get
            Return _LeadInOnOff
        End Get
        Set(ByVal Value As Boolean)
            _LeadInOnOff = Value
        End Set
    End Property
    Public Property LeadInONOFFByStr() As String
        Get
            If _LeadInOnOff Then
                Return "1"
            Else
                Return "0"
            End If
        End Get
        Set(ByVal value As String)
            ' The flag is turned on only when Val reads the text as exactly 1; "0", "2", "" or
            ' "yes" all give False.
            _LeadInOnOff = Val(value) = 1
        End Set
    End Property
    Public Property LeadInLen() As Double
        Get
            Return _LeadInLen
        End Get
        Set(ByVal value As Double)
            _LeadInLen = value
        End Set
    End Property
    Public Property LeadOutONOFF() As Boolean
        Get
            Return _LeadOutOnOff
        End Get
        Set(ByVal Value As Boolean)
            _LeadOutOnOff = Value
        End Set
    End Property
    Public Property LeadOutONOFFByStr() As String
        Get
            If _LeadOutOnOff Then
                Return "1"
            Else
                Return "0"
            End If
        End Get
        Set(ByVal value As String)
            _LeadOutOnOff = Val(value) = 1
        End Set
    End Property
    Public Property LeadOutLen() As Double
        Get
            Return _LeadOutLen
        End Get
        Set(ByVal value As Double)
            _LeadOutLen = value
        End Set
    End Property
    Public Property GoBackBP() As Boolean
        Get
            Return _GoBackBP
        End Get
        Set(ByVal Value As Boolean)
            _GoBackBP = Value
        End Set
    End Property
    Public Property GoBackBPByStr() As String
        Get
            If _GoBackBP Then
                Return "1"
            Else
                Return "0"
            End If
        End Get
        Set(ByVal value As String)
            _GoBackBP = Val(value) = 1
        End Set
    End Property

    Public Property ModeCut() As Boolean
        Get
            Return _ModeCut
        End Get
        Set(ByVal Value As Boolean)
            _ModeCut = Value
        End Set
    End Property
    Public Property ModeCutByStr() As String
        Get
            If _ModeCut Then
                Return "1"
            Else
                Return "0"
            End If
        End Get
        Set(ByVal value As String)
            _ModeCut = Val(value) = 1
        End Set
    End Property
    Public Property ShowReport() As Boolean
        Get
            Return _ShowReport
        End Get
        Set(ByVal Value As Boolean)
            _ShowReport = Value
        End Set
    End Property
    Public Property KerfWidth() As Double
        Get
            Return _KerfWidth
        End Get
        Set(ByVal Value As Double)
            _KerfWidth = Val(Value)
        End Set
    End Property

    Public Property ShowReportByStr() As String
        Get
            If _ShowReport Then
                Return "1"
            Else
                Return "0"
            End If
        End Get
        Set(ByVal value As String)
            _ShowReport = Val(value) = 1
        End Set
    End Property
    Public ReadOnly Property GcodeTypes() As ArrayList
        Get
            ' The folder is read from disk only while the list is empty, so an empty folder is
            ' scanned again on every read, and once names are found, files added later are not
            ' picked up.
            If _GcodeTypes.Count = 0 Then
                Dim AllGcodeTypes As New ArrayList
                Try

                    AllGcodeTypes = General.GetAllFiles(General.GetPath() + "\GcodeType", "*.txt")
                    _GcodeTypes.Clear()
                    For Each AFileName As String In AllGcodeTypes
                        Dim AInfo As New FileInfo(AFileName)
                        _GcodeTypes.Add(AInfo.Name)
                    Next
                Catch ex As Exception

                End Try
            End If
            Return _GcodeTypes
        End Get
    End Property
    Public Property SelectGcodeTypeNum() As Integer
        Get
            ' The index is clamped again on read because the list can change after the index was
            ' set: index 5 with 3 files gives Max(0, Min(5, 2)) = 2, and with no files Min gives
            ' -1, which Max lifts to 0.
            _SelectGcodeTypeNum = Math.Max(0, Math.Min(_SelectGcodeTypeNum, _GcodeTypes.Count - 1))
            Return _SelectGcodeTypeNum
        End Get
        Set(ByVal value As Integer)

            ' The order is the reverse of the getter, so with an empty folder this stores -1,
            ' which the getter later turns into 0; a value of -3 with 4 files becomes Max(-3, 0) =
            ' 0, then Min(0, 3) = 0.
            _SelectGcodeTypeNum = Math.Min(Math.Max(value, 0), GcodeTypes.Count - 1)
        End Set
    End Property

    Public ReadOnly Property SelectGcodeType() As String
        Get
            Dim Result As String = ""
            ' With no type files the result stays "", so callers get an empty path instead of an
            ' index error.
            If _GcodeTypes.Count > 0 Then
                Result = General.GetPath() & "\GcodeType\" & _GcodeTypes(Me.SelectGcodeTypeNum)
            End If

            Return Result
        End Get
    End Property
    Public Sub ReadMe()
        Dim Filename As String
        Dim AllLinesString As New ArrayList
        Try
            Filename = General.GetPath() + "\GcodeDialogSetting.ini"
            If File.Exists(Filename) Then
                AllLinesString = General.ReadFile(Filename)
                ' If the file has fewer than nine lines, every field keeps its default; extra
                ' lines are ignored, and each line position must match the order used in SaveMe.
                If AllLinesString.Count >= 9 Then
                    LeadInONOFFByStr = AllLinesString(0)
                    LeadInLen = Val(AllLinesString(1))
                    LeadOutONOFFByStr = AllLinesString(2)
                    LeadOutLen = Val(AllLinesString(3))
                    GoBackBPByStr = AllLinesString(4)
                    ModeCutByStr = AllLinesString(5)
                    ShowReportByStr = AllLinesString(6)
                    ' Val followed by CInt rounds a fractional index, so "2.6" becomes 3 before
                    ' the setter clamps it.
                    SelectGcodeTypeNum = CInt(Val(AllLinesString(7)))
                    KerfWidth = Val(AllLinesString(8))
                End If

            End If
        Catch ex As Exception
        End Try
    End Sub
    Public Sub SaveMe()
        Dim Filename As String
        Dim AllLinesString As New ArrayList
        Try
            Filename = General.GetPath() + "\GcodeDialogSetting.ini"
            ' The order of these Add calls sets the file layout that ReadMe expects: flags as "1"
            ' or "0", lengths as numbers, the type index as the eighth line and the kerf width
            ' last.
            AllLinesString.Add(LeadInONOFFByStr)
            AllLinesString.Add(LeadInLen)
            AllLinesString.Add(LeadOutONOFFByStr)
            AllLinesString.Add(LeadOutLen)
            AllLinesString.Add(GoBackBPByStr)
            AllLinesString.Add(ModeCutByStr)
            AllLinesString.Add(ShowReportByStr)
            ' This reads through the getter, so the saved index is already clamped to the current
            ' file list.
            AllLinesString.Add(SelectGcodeTypeNum)
            AllLinesString.Add(KerfWidth)
            General.WriteFile(AllLinesString, Filename)
        Catch ex As Exception
        End Try
    End Sub


End Class
