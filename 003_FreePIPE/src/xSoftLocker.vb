''' <summary>
''' Wraps a Galvolin hardware key: it finds the key, opens it with a challenge and answer, reads its
''' file storage, and reports status and licence messages. Library return codes are kept in DogFind,
''' DogOpen and Rtn, and 0 means success. Calls build on each other in order: search, then open,
''' then storage reads. ReadStorageData and Open repeat the earlier step when its flag is not 0.
''' Every key call uses only the first handle, keyhandles(0).
''' </summary>
Public Class xSoftLocker
    Private keyhandles() As Long
    Private Keynumber As Long = 0

    ''' <summary>
    ''' Each flag starts at 1, meaning not yet successful, so the first Open or ReadStorageData call
    ''' performs the search or open.
    ''' </summary>
    Private DogFind As Long = 1
    Private DogOpen As Long = 1
    Private Rtn As Long = 1
    Private requestFromKey As Long = 0
    Private App_ID As String = "FreePIPE For You"
    Private Guid As String
    ''' <summary>
    ''' Searches for the key and opens it at construction; the Open result is discarded, so callers
    ''' learn of failure only through later checks.
    ''' </summary>
    Public Sub New()
        FindDog()
        If Open() Then

        End If
    End Sub

    Private Sub FindDog()
        DogFind = Galvolin.Net.App.GalvolinApp.GalvolinFind(App_ID, keyhandles, Keynumber)
    End Sub

    Public Function GetGuid() As String
        Guid = ""
        Rtn = Galvolin.Net.App.GalvolinApp.GalvolinGetUid(keyhandles(0), Guid)
        Return Guid
    End Function
    ''' <summary>
    ''' Repeats the search only if the last one failed. Returns False unless the key opens and
    ''' accepts the computed answer. When no key is found, the result stays at its default of False.
    ''' </summary>
    Public Function Open() As Boolean
        If DogFind = 0 Then

        Else
            FindDog()
        End If

        If DogFind = 0 Then
            Dim Usr_User01 As Integer = Convert.ToInt32("0x00000000", 16)
            Dim Usr_User02 As Integer = Convert.ToInt32("0x00000000", 16)
            Dim Usr_User03 As Integer = Convert.ToInt32("0x00000000", 16)
            Dim Usr_User04 As Integer = Convert.ToInt32("0x00000000", 16)
            DogOpen = Galvolin.Net.App.GalvolinApp.GalvolinOpen(keyhandles(0), Usr_User01, Usr_User02, Usr_User03, Usr_User04, requestFromKey)
            If DogOpen = 0 Then
                ' The answer is derived from the key's challenge, treated as degrees. For 90, sin
                ' is 1, and its cube times pi is about 3.14, so the first branch gives
                ' Fix(3141.59) = 3141. For 0, sin is 0, so the second branch gives Fix((0 + pi +
                ' pi) * 1000) = 6283.
                Dim anArg As Long = requestFromKey
                Dim sinAng As Double = Math.Sin(anArg * Math.PI / 180)
                Dim cosAng As Double = Math.Cos(anArg * Math.PI / 180)
                Dim resultForKey As Long
                If (sinAng ^ 3 * Math.PI) >= 1 Then
                    resultForKey = Fix((sinAng ^ 3 * Math.PI) * 1000)
                Else
                    resultForKey = Fix(((sinAng ^ 3 + cosAng ^ 3 * Math.PI + Math.PI) * 1000))
                End If
                Rtn = Galvolin.Net.App.GalvolinApp.GalvolinVerify(keyhandles(0), resultForKey)
                If Rtn = 0 Then
                    Open = True
                Else
                    Open = False
                End If
            Else
                Open = False
            End If
        Else

        End If
    End Function
    ''' <summary>
    ''' Reads the 8191-byte storage area and returns each byte's decimal text joined with no
    ''' separator, so bytes 1, 20, 0 give "1200". Returns an empty string if the key will not open
    ''' or the read fails.
    ''' </summary>
    Private Function ReadStorageData() As String
        Dim StorageData(8190) As Byte
        Dim strRead As String = ""
        If DogOpen = 0 Then

        Else
            Open()
        End If

        If DogOpen = 0 Then
            Rtn = Galvolin.Net.App.GalvolinApp.GalvolinReadFileStorage(keyhandles(0), 0, StorageData)
            If Rtn = 0 Then
                For Each temp As Byte In StorageData
                    strRead &= temp.ToString
                Next
                Return strRead
            End If
        End If
        Return strRead
    End Function
    ''' <summary>
    ''' Cuts a 1-based piece of the joined storage text with Mid. Returns an empty string unless
    ''' StartNum + LenNum is at most the text length, so the defaults need at least 1025 characters.
    ''' Any exception also yields the empty string.
    ''' </summary>
    Public Function GetStorageString(Optional ByVal StartNum As Integer = 1, Optional ByVal LenNum As Integer = 1024) As String
        GetStorageString = ""
        Try
            Dim ReadStr As String = ReadStorageData()
            If Not ReadStr = "" Then
                If Not StartNum + LenNum > ReadStr.Length Then
                    GetStorageString = Mid(ReadStr, StartNum, LenNum)
                End If
            End If

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Passes only when the whole joined storage text exactly equals the fixed expected text.
    ''' </summary>
    Public Function DogCheck() As Boolean
        Dim res As String = ReadStorageData()
        Dim re2 As String = "YOUR_EXPECTED_STORAGE_DATA"
        If res = re2 Then
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' When the check passes, shows the limit message only if ShowLimite is True. When it fails,
    ''' shows nine localized lines from group 6, 1 joined by carriage returns, with entry 0 as the
    ''' title.
    ''' </summary>
    Public Sub ShowMsg(Optional ByVal ShowLimite As Boolean = True)
        If DogCheck() Then
            If ShowLimite Then
                ShowLimitedMsg()
            Else

            End If

        Else

            MsgBox(MyLanguage.GetString(6, 1, 1) & vbCr & MyLanguage.GetString(6, 1, 2) & vbCr & MyLanguage.GetString(6, 1, 3) & vbCr & MyLanguage.GetString(6, 1, 4) & vbCr & MyLanguage.GetString(6, 1, 5) & vbCr & MyLanguage.GetString(6, 1, 6) & vbCr & MyLanguage.GetString(6, 1, 7) & vbCr & MyLanguage.GetString(6, 1, 8) & vbCr & MyLanguage.GetString(6, 1, 9), MsgBoxStyle.Exclamation, MyLanguage.GetString(6, 1, 0))

        End If
    End Sub

    ''' <summary>
    ''' Branches on the third status entry. A value of 1 shows the expiry date from the fourth entry
    ''' between two localized strings, 2 shows a fixed message, and any other value shows nothing.
    ''' </summary>
    Public Sub ShowLimitedMsg()
        Dim Result As System.Collections.ArrayList = GetStatus()
        If Result(2) = 1 Then
            Dim ExpireTime As Date = CType(Result(3), Date)
            MsgBox(MyLanguage.GetString(6, 2, 1) & ExpireTime.ToLongDateString & MyLanguage.GetString(6, 2, 7), MsgBoxStyle.Exclamation, MyLanguage.GetString(6, 2, 0))
        ElseIf Result(2) = 2 Then
            MsgBox(MyLanguage.GetString(6, 2, 8), MsgBoxStyle.Exclamation, MyLanguage.GetString(6, 2, 0))
        End If
    End Sub

    ''' <summary>
    ''' Reports pass or fail with localized messages; on pass, it also shows the limit message.
    ''' </summary>
    Public Sub DogTest()
        If DogCheck() Then
            MsgBox(MyLanguage.GetString(1, 9, 1), MsgBoxStyle.OkOnly, MyLanguage.GetString(1, 9, 0))
            ShowLimitedMsg()
        Else
            MsgBox(MyLanguage.GetString(1, 10, 1), MsgBoxStyle.OkOnly, MyLanguage.GetString(1, 10, 0))
        End If
    End Sub
    ''' <summary>
    ''' Returns six values from the key in a fixed order, with each index noted on its Add. The
    ''' library return code goes to Rtn and is not checked here, so callers receive the list
    ''' whatever the outcome.
    ''' </summary>
    Public Function GetStatus() As ArrayList
        Dim TotleSN As Long = 0                                '加密锁总数(返回)
        Dim TotleOpenCount As Long = 0                         '当前加密锁被开启次数(返回)
        Dim pSN As Long = 0                                    '加密锁序列号(返回)
        Dim ExpireTime As Date                            '到期时间,如果加密锁没有到期,返回0(返回)UT时间从1970-1-1 00:00:00到当前时间秒数转换的值
        Dim CryptingData(128) As Char                      '加密数据,进行数据加密时使用;与解密使用,17个字节的数据(返回);对于USB加密锁,保证连续快速插拔,确保数据完整性.
        Dim CryptData(128) As Byte                         '待加密数据(输入)
        Dim status As New ArrayList
        Rtn = Galvolin.Net.App.GalvolinApp.GalvolinGetStatus(keyhandles(0), TotleSN, TotleOpenCount, pSN, ExpireTime, CryptingData, CryptData)
        status.Add(TotleSN) '0
        status.Add(TotleOpenCount) '1
        status.Add(pSN) '2
        status.Add(ExpireTime) '3
        status.Add(CryptingData) '4
        status.Add(CryptData) '5
        Return status
    End Function
    ''' <summary>
    ''' True only when the library reports 0 for closing the first handle.
    ''' </summary>
    Public Function Close() As Boolean
        Rtn = Galvolin.Net.App.GalvolinApp.GalvolinClose(keyhandles(0))
        If Rtn = 0 Then Return True
        Return False
    End Function

End Class
