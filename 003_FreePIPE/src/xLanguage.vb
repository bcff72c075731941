' Loads interface text for the chosen language and builds drawing layers. xLanguage reads one text
' file at construction and sorts each "group.dialog.control::text" line into one of thirteen
' hashtables. The group number picks the table, and the key is "dialog.control". Both GetString
' overloads rebuild the same split to fetch the text. xLayer holds a layer's settings, with
' setters that replace bad input, and CreateMe turns them into a VectorDraw layer in the active
' document of the given control, returning the layer's id.
Imports VectorDraw.Professional.vdPrimaries

Public Class xLanguage


#Region "Define Language Variables"

    ''' <summary>
    ''' Group 1 table. This table and the twelve after it each map a "dialog.control" key such as
    ''' "2.0" to its text, and group numbers 1 to 13 pick the tables in declaration order.
    ''' </summary>
    Private _Menus As New Hashtable
    Private _SettingDias As New Hashtable
    Private _Materials As New Hashtable
    Private _Persons As New Hashtable
    Private _Logins As New Hashtable
    Private _Mains As New Hashtable
    Private _Parts As New Hashtable
    Private _Nests As New Hashtable
    Private _MoveParts As New Hashtable
    Private _Gcodes As New Hashtable
    Private _MakeGcodes As New Hashtable
    Private _PLSets As New Hashtable
    Private _Abouts As New Hashtable

#End Region

#Region "New, Read,  Get & Split"

    ''' <summary>
    ''' Loading runs in the constructor, so the tables are filled before any GetString call on the
    ''' instance.
    ''' </summary>
    Public Sub New()
        ReadLanguage()
    End Sub
    ''' <summary>Read Language From File</summary>
    Sub ReadLanguage()
        Dim mAL As New ArrayList
        Dim mLBL As ArrayList
        Dim mSN As String
        Dim mSTR() As String
        Dim mLBLnSTR As String
        Dim mFileName As String

        mLBL = New ArrayList

        ' The path is the program path plus \Languages\ plus the language setting plus .txt; a
        ' setting of English gives ...\Languages\English.txt.
        mFileName = General.GetPath() & "\Languages\" & General.MySet.Language & ".txt"

        ' The read comes before the Try, so an error opening the file, such as a missing file,
        ' leaves New and reaches the caller.
        mAL = ReadLanguageFile(mFileName)    'Read language file

        Try
            If mAL.Count > 0 Then
                For Each mLBLnSTR In mAL
                    ' After trimming, blank lines and lines starting with ';' are treated as
                    ' comments and skipped.
                    mLBLnSTR = mLBLnSTR.Trim()

                    If (mLBLnSTR <> "") AndAlso (mLBLnSTR.First <> ";") Then
                        ' A text that itself contains "::" splits into more than two parts, and
                        ' the count check below drops that line.
                        mSTR = Split(mLBLnSTR, "::")

                        If mSTR.Count = 2 And (mSTR(0) <> "") Then
                            ' SplitSN returns three numbers or an empty list, so labels without
                            ' exactly two dots are skipped.
                            mLBL = SplitSN(mSTR(0))    'Split string to ArrayList

                            If mLBL.Count = 3 Then
                                ' Val drops leading zeros, so the label "6.02.00" is filed under
                                ' key "2.0" in the group 6 table.
                                mSN = mLBL(1).ToString & "." & mLBL(2).ToString    'mSN = '5.0'

                                ' Group values outside 1 to 13 match no case, and the line is
                                ' ignored. Hashtable.Add throws on a repeated key, and the empty
                                ' Catch then ends the loop, so lines after a duplicate label are
                                ' not loaded but earlier entries stay.
                                Select Case mLBL(0)
                                    Case 1
                                        _Menus.Add(mSN, mSTR(1))
                                    Case 2
                                        _SettingDias.Add(mSN, mSTR(1))
                                    Case 3
                                        _Materials.Add(mSN, mSTR(1))
                                    Case 4
                                        _Persons.Add(mSN, mSTR(1))
                                    Case 5
                                        _Logins.Add(mSN, mSTR(1))
                                    Case 6
                                        _Mains.Add(mSN, mSTR(1))
                                    Case 7
                                        _Parts.Add(mSN, mSTR(1))
                                    Case 8
                                        _Nests.Add(mSN, mSTR(1))
                                    Case 9
                                        _MoveParts.Add(mSN, mSTR(1))
                                    Case 10
                                        _Gcodes.Add(mSN, mSTR(1))
                                    Case 11
                                        _MakeGcodes.Add(mSN, mSTR(1))
                                    Case 12
                                        _PLSets.Add(mSN, mSTR(1))
                                    Case 13
                                        _Abouts.Add(mSN, mSTR(1))
                                End Select
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>Read Language from file</summary>
    Private Function ReadLanguageFile(Optional ByVal FileName As String = "") As ArrayList
        Dim mAL As New ArrayList
        Dim mOS As IO.StreamReader

        ' Encoding.Default is the system's ANSI code page, so non-ASCII text reads correctly only
        ' if the file was saved in that code page.
        mOS = New IO.StreamReader(FileName, System.Text.Encoding.Default)

        ' Peek returns -1 at end of file, which ends the loop. Every line, blanks included, is
        ' kept for ReadLanguage to filter.
        While mOS.Peek() > 0
            mAL.Add(mOS.ReadLine())
        End While

        mOS.Close()
        mOS = Nothing

        Return mAL
    End Function

    ''' <summary>Get String from label</summary>
    Function GetString(ByVal Sn As String) As String
        ' Sn uses the same "group.dialog.control" form as the labels in the language file.
        Dim mAL As New ArrayList  'mAL = [1].[1].[1] (Group No, Dialog No, Control No)
        Dim mGetString As String = ""

        ' For "6.2.0", group 6 selects _Mains and mNum2 becomes "2.0". A malformed label or a
        ' group outside 1 to 13 returns the empty string, while a key absent from its table
        ' returns Nothing, because the Hashtable indexer yields Nothing for missing keys.
        mAL = SplitSN(Sn)
        If mAL.Count = 3 Then
            Dim mNum2 As String = mAL(1).ToString & "." & mAL(2).ToString
            Dim mNum1 As Object

            ' mNum1 holds the Double that SplitSN produced, and Select Case converts it when
            ' matching the integer cases.
            mNum1 = mAL(0)

            Select Case mNum1
                Case 1
                    mGetString = _Menus(mNum2)
                Case 2
                    mGetString = _SettingDias(mNum2)
                Case 3
                    mGetString = _Materials(mNum2)
                Case 4
                    mGetString = _Persons(mNum2)
                Case 5
                    mGetString = _Logins(mNum2)
                Case 6
                    mGetString = _Mains(mNum2)
                Case 7
                    mGetString = _Parts(mNum2)
                Case 8
                    mGetString = _Nests(mNum2)
                Case 9
                    mGetString = _MoveParts(mNum2)
                Case 10
                    mGetString = _Gcodes(mNum2)
                Case 11
                    mGetString = _MakeGcodes(mNum2)
                Case 12
                    mGetString = _PLSets(mNum2)
                Case 13
                    mGetString = _Abouts(mNum2)
                Case Else
            End Select
        End If

        Return mGetString
    End Function
    ''' <summary>Get String from label</summary>
    Function GetString(ByVal Num1 As Integer, ByVal Num2 As Integer, ByVal Num3 As Integer) As String
        Dim mAL As New ArrayList
        Dim mGetString As String = ""
        ' This builds the same key as the string overload, so GetString(6, 2, 0) and
        ' GetString("6.2.0") return the same text, including Nothing for an absent key.
        Dim mNum2 As String = Num2.ToString & "." & Num3.ToString

        Select Case Num1
            Case 1
                mGetString = _Menus(mNum2)
            Case 2
                mGetString = _SettingDias(mNum2)
            Case 3
                mGetString = _Materials(mNum2)
            Case 4
                mGetString = _Persons(mNum2)
            Case 5
                mGetString = _Logins(mNum2)
            Case 6
                mGetString = _Mains(mNum2)
            Case 7
                mGetString = _Parts(mNum2)
            Case 8
                mGetString = _Nests(mNum2)
            Case 9
                mGetString = _MoveParts(mNum2)
            Case 10
                mGetString = _Gcodes(mNum2)
            Case 11
                mGetString = _MakeGcodes(mNum2)
            Case 12
                mGetString = _PLSets(mNum2)
            Case 13
                mGetString = _Abouts(mNum2)
            Case Else
        End Select

        Return mGetString
    End Function
    ''' <summary>Convert label to ArrayList</summary>
    Private Function SplitSN(ByVal Sn As String) As ArrayList

        Dim mStr() As String
        Dim mAL As New ArrayList

        ' The label is split on '.' only. Any count other than three parts yields an empty list,
        ' which both callers treat as invalid.
        mStr = Sn.Split(".")

        If mStr.Count = 3 Then
            ' Val reads a leading number and gives 0 for non-numeric text, and Int drops any
            ' fraction, so "a.2.0" becomes 0, 2, 0 and falls outside every group.
            mAL.Add(Int(Val(mStr(0))))
            mAL.Add(Int(Val(mStr(1))))
            mAL.Add(Int(Val(mStr(2))))
        End If

        Return mAL
    End Function

#End Region

End Class


''' <summary>
''' Settings for one drawing layer. The constructor assigns through the property setters, so the
''' setters' replacement rules also apply to the defaults and to any caller values.
''' </summary>
<Serializable()> _
Public Class xLayer

    Public Sub New(Optional ByVal ID_ As Long = 1, Optional ByVal Name_ As String = "0", Optional ByRef Color_ As String = "red", Optional ByVal Width_ As Double = 1, Optional ByVal LineType_ As Long = 0, Optional ByVal IsShow_ As Boolean = True, Optional ByVal IsLock_ As Boolean = False, Optional ByVal IsFreeze_ As Boolean = False, Optional ByVal IsPrint_ As Boolean = True, Optional ByVal Note_ As String = "")
        ID = ID_
        Name = Name_
        ' Color_ is a color name. Color.FromName does not throw on an unknown name; it returns a
        ' color that is not a known color.
        LayerColor = Color.FromName(Color_)
        Width = Width_
        LType = LineType_
        IsShow = IsShow_
        IsLock = IsLock_
        IsFreeze = IsFreeze_
        IsPrint = IsPrint_
        Note = Note_
    End Sub

#Region "DefaultValues"

    Public Property ID As Long
        Get
            Return _ID
        End Get
        Set(ByVal value As Long)
            _ID = value
        End Set
    End Property

    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            ' An empty name is replaced with "0".
            If value <> "" Then
                _Name = value
            Else
                _Name = "0"
            End If
        End Set
    End Property

    Public Property LayerColor As Color
        Get
            Return _Color
        End Get
        Set(ByVal value As Color)
            _Color = value
        End Set
    End Property

    Public Property Width As Double
        Get
            Return _Width
        End Get
        Set(ByVal value As Double)
            ' A negative width falls back to 1, while zero is kept.
            If value >= 0 Then
                _Width = value
            Else
                _Width = 1
            End If
        End Set
    End Property

    Public Property LType As Long
        Get
            Return _LineType
        End Get
        Set(ByVal value As Long)
            ' Only values 0 to 99 are kept, and anything else becomes 1. CreateMe maps 2 to DASHED
            ' and 3 to CENTER, and any other value leaves the document's default line type.
            If value >= 0 And value < 100 Then
                _LineType = value
            Else
                _LineType = 1
            End If
        End Set
    End Property

    Public Property IsShow As Boolean
        Get
            Return _IsShow
        End Get
        Set(ByVal value As Boolean)
            _IsShow = value
        End Set
    End Property

    Public Property IsLock As Boolean
        Get
            Return _IsLock
        End Get
        Set(ByVal value As Boolean)
            _IsLock = value
        End Set
    End Property

    Public Property IsFreeze As Boolean
        Get
            Return _IsFreeze
        End Get
        Set(ByVal value As Boolean)
            _IsFreeze = value
        End Set
    End Property

    Public Property IsPrint As Boolean
        Get
            Return _IsPrint
        End Get
        Set(ByVal value As Boolean)
            _IsPrint = value
        End Set
    End Property

    Public Property Note As String
        Get
            Return _Note
        End Get
        Set(ByVal value As String)
            _Note = value
        End Set
    End Property

#End Region

#Region "Declare any variables"

    Private _ID As Long
    Private _Name As String
    Private _Color As Color
    Private _Width As Double
    Private _LineType As Long
    Private _IsShow As Boolean
    Private _IsLock As Boolean
    Private _IsFreeze As Boolean
    Private _IsPrint As Boolean
    Private _Note As String

#End Region

    ''' <summary>Create the layer in the drawing</summary>
    Public Function CreateMe(ByRef DrawBox As vdControls.vdFramedControl) As Long
        Dim mColor As Long
        Dim mLayer As New vdLayer
        Dim mLT As vdLineType

        Try
            mColor = ColorTranslator.ToWin32(LayerColor)
            ' The layer is tied to the active document before setDocumentDefaults runs, and the
            ' name, color and line type set afterwards override those defaults.
            mLayer.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
            mLayer.setDocumentDefaults()
            mLayer.Name = Name
            ' The pen takes the layer color directly as a system Color.
            mLayer.PenColor.SystemColor = LayerColor

            If _LineType = 2 Then
                mLT = GetLinetypeByName("DASHED", DrawBox)
                ' If the document has no line type of that name, the layer keeps its default line
                ' type.
                If mLT IsNot Nothing Then
                    mLayer.LineType = mLT
                End If
            ElseIf _LineType = 3 Then
                mLT = GetLinetypeByName("CENTER", DrawBox)
                If mLT IsNot Nothing Then
                    mLayer.LineType = mLT
                End If
            End If

            DrawBox.BaseControl.ActiveDocument.Layers.AddItem(mLayer)
            ' ID is copied from the layer after AddItem has put it into the document's Layers.
            ID = mLayer.Id
        Catch ex As Exception
            ' On any error the message is shown, and the function returns ID unchanged, for
            ' example 1 from the constructor default.
            MsgBox(ex.Message)
        End Try

        Return ID
    End Function

    ''' <summary>Find a line type of the drawing by its name</summary>
    Private Function GetLinetypeByName(ByVal LTName As String, ByRef DrawBox As vdControls.vdFramedControl) As vdLineType
        Dim mNewLT As New vdLineType
        Dim mFoundLT As vdLineType = Nothing
        Dim mItem As Object

        ' This is a linear scan of the document's line types that stops at the first item whose
        ' Name equals LTName. It returns Nothing when no item matches.
        For Each mItem In DrawBox.BaseControl.ActiveDocument.LineTypes
            If mItem.Name = LTName Then
                mFoundLT = mItem
                Exit For
            End If
        Next

        Return mFoundLT
    End Function

End Class
