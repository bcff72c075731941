''' <summary>
''' Holds the output settings for one G-code dialect: the EIA or ESSI flavour, file extension,
''' scale, digit count, formatting flags, the letter for each axis word, the motion code strings,
''' tool on/off and program start/end lines, line numbering, and limits and steps for the B and C
''' rotations. Each value has a default and a typed property, and each Boolean flag also has a
''' WithString twin that maps it to "1" or "0" and back. GetDataFromFile fills the object from a
''' text file of numbered key:value lines. It routes each value through those properties, so their
''' normalising and clamping still apply. Keys absent from the file keep their current values, and
''' list-valued keys are appended to the lists already held.
''' </summary>
Public Class xGcodeType
    ''' <summary>
    ''' Defaults to EIA; GcodeTypeWithString reads any other stored value back as "ESSI".
    ''' </summary>
    Private _GcodeType As GcodeType = FreePIPE.GcodeType.EIA
    ''' <summary>
    ''' Stored without a leading dot, which the ExpName setter ensures for assigned values.
    ''' </summary>
    Private _ExpName As String = "txt"
    ''' <summary>
    ''' Default 1; key 3 overwrites it with Val of the value text.
    ''' </summary>
    Private _Scale As Double = 1
    ''' <summary>
    ''' Stored as a Double but exposed through XsWs as an Integer clamped to 0 to 5, so only whole
    ''' values in that range arrive through the property.
    ''' </summary>
    Private _XsWs As Double = 3
    ''' <summary>
    ''' HaveOffset defaults to False and HaveSpace, JointCode and DeleteZero to True; keys 5 to 8
    ''' set them through their WithString setters.
    ''' </summary>
    Private _HaveOffset As Boolean = False
    Private _HaveSpace As Boolean = True
    Private _JointCode As Boolean = True
    Private _DeleteZero As Boolean = True
    ''' <summary>
    ''' The word letters and motion strings default to the plain letters and G00 to G03; key 9
    ''' replaces the letters and keys 10 to 13 the motion strings.
    ''' </summary>
    Private _Xstr As String = "X"
    Private _Ystr As String = "Y"
    Private _Istr As String = "I"
    Private _Jstr As String = "J"
    Private _Astr As String = "A"
    Private _Bstr As String = "B"
    Private _Cstr As String = "C"
    Private _Fstr As String = "F"
    Private _G00Str As String = "G00"
    Private _G01Str As String = "G01"
    Private _G02Str As String = "G02"
    Private _G03Str As String = "G03"
    ''' <summary>
    ''' These lists start empty and are filled from keys 14, 15, 18 and 19; the loader appends
    ''' rather than replaces, and the setters store the caller's list reference, so later changes
    ''' through either reference are shared.
    ''' </summary>
    Private _CuttingToolsON As ArrayList = New ArrayList
    Private _CuttingToolsOFF As ArrayList = New ArrayList
    ''' <summary>
    ''' No initializer, so CodeNodeStr starts as Nothing and the two numbers start at 0 until key 16
    ''' or 17 sets them.
    ''' </summary>
    Private _CodeNodeStr As String
    Private _CodeNodeStartNumber As Long
    Private _CodeNodeAddNumber As Integer
    Private _CodeStart As ArrayList = New ArrayList
    Private _CodeEnd As ArrayList = New ArrayList
    ''' <summary>
    ''' CodeStartSymbol and CodeEndSymbol likewise start as Nothing until keys 20 and 21 set them.
    ''' </summary>
    Private _CodeStartSymbol As String
    Private _CodeEndSymbol As String
    ''' <summary>
    ''' These direction and axis flags, with CRotFXIsCCW below, all default to True and are set from
    ''' keys 22 to 28.
    ''' </summary>
    Private _YisAng As Boolean = True
    Private _IsCCW As Boolean = True
    Private _IsLToR As Boolean = True
    Private _HaveBRot As Boolean = True
    Private _HaveCRot As Boolean = True
    Private _BRotFXIsLToR As Boolean = True
    ''' <summary>
    ''' The loader stores General.Ator of the file's number in the rotation limits and AngleStp, so
    ''' any default written here should be in the same unit that function yields.
    ''' </summary>
    Private _BRotMaxAng As Double = 0.7853981633974483
    Private _BRotMinAng As Double = -0.7853981633974483
    Private _CRotFXIsCCW As Boolean = True
    Private _CRotMaxAng As Double = 0.7853981633974483
    Private _CRotMinAng As Double = -0.7853981633974483
    Private _AngleStp As Double = 0.017453292519943295
    Private _LenStp As Double = 1
    ''' <summary>
    ''' Public field with no property wrapper, and GetDataFromFile does not read or set it, so it
    ''' keeps 1 unless other code assigns it.
    ''' </summary>
    Public X_Scale As Double = 1

    Public Property GcodeType() As GcodeType
        Get
            Return _GcodeType
        End Get
        Set(ByVal value As GcodeType)
            _GcodeType = value
        End Set
    End Property

    ''' <summary>
    ''' String form used by the settings file; it reads and writes the dialect as "EIA" or "ESSI".
    ''' </summary>
    Public Property GcodeTypeWithString() As String
        Get
            ' Any value other than EIA, not only ESSI, reads back as "ESSI".
            If _GcodeType = FreePIPE.GcodeType.EIA Then
                Return "EIA"
            Else
                Return "ESSI"
            End If
        End Get
        Set(ByVal value As String)
            ' Matching ignores case, so "eia" or "Essi" are accepted; the value is not trimmed, so
            ' " EIA" falls to the warning branch.
            If UCase(value) = "EIA" Then
                _GcodeType = FreePIPE.GcodeType.EIA
            ElseIf UCase(value) = "ESSI" Then
                _GcodeType = FreePIPE.GcodeType.ESSI
            Else
                ' An unknown name leaves the current type unchanged and shows a warning box whose
                ' text and title come from General.MyLanguage.GetString; no exception is raised,
                ' so GetDataFromFile carries on with the next line.
                MsgBox(General.MyLanguage.GetString(10, 11, 1), MsgBoxStyle.Exclamation, General.MyLanguage.GetString(10, 11, 0))
            End If
        End Set
    End Property

    Public Property ExpName() As String
        Get
            Return _ExpName
        End Get
        Set(ByVal value As String)
            ' Strips every leading dot, so ".nc" and "..nc" both become "nc"; a value of only dots
            ' ends as an empty string, and then Left returns empty and the loop stops.
            Do While Left(value, 1) = "."
                value = Right(value, value.Length - 1)
            Loop
            _ExpName = value
        End Set
    End Property

    Public Property Scale() As Double
        Get
            Return _Scale
        End Get
        Set(ByVal value As Double)
            _Scale = value
        End Set
    End Property

    Public Property XsWs() As Integer
        Get
            ' The backing field is a Double, so CInt converts it back; it holds whole numbers only
            ' when set through this property.
            Return CInt(_XsWs)
        End Get
        Set(ByVal value As Integer)
            ' Clamps into 0 to 5: 7 becomes 5, -2 becomes 0 and 3 stays 3.
            _XsWs = Math.Min(Math.Max(value, 0), 5)
        End Set
    End Property

    Public Property HaveOffsetWithString() As String
        Get
            ' Returns "1" for True and "0" for False, so a value read here parses back to the same
            ' flag; every WithString getter below does the same.
            If _HaveOffset Then
                Return "1"
            Else
                Return "0"
            End If
        End Get
        Set(ByVal value As String)
            ' Val reads the leading number, so "1", "1.0" and " 1" give True, while "2", "yes" or
            ' an empty string give False; every WithString setter below uses this rule.
            _HaveOffset = (Val(value) = 1)
        End Set
    End Property

    Public Property HaveOffset() As Boolean
        Get
            Return _HaveOffset
        End Get
        Set(ByVal value As Boolean)
            _HaveOffset = value
        End Set
    End Property

    Public Property HaveSpace() As Boolean
        Get
            Return _HaveSpace
        End Get
        Set(ByVal value As Boolean)
            _HaveSpace = value
        End Set
    End Property

    Public Property HaveSpaceWithString() As String
        Get
            If _HaveSpace Then
                Return "1"
            Else
                Return "0"
            End If
        End Get
        Set(ByVal value As String)
            _HaveSpace = (Val(value) = 1)
        End Set
    End Property

    Public Property JointCode() As Boolean
        Get
            Return _JointCode
        End Get
        Set(ByVal value As Boolean)
            _JointCode = value
        End Set
    End Property

    Public Property JointCodeWithString() As String
        Get
            If _JointCode Then
                Return "1"
            Else
                Return "0"
            End If
        End Get
        Set(ByVal value As String)
            _JointCode = (Val(value) = 1)
        End Set
    End Property

    Public Property DeleteZero() As Boolean
        Get
            Return _DeleteZero
        End Get
        Set(ByVal value As Boolean)
            _DeleteZero = value
        End Set
    End Property

    Public Property DeleteZeroWithString() As String
        Get
            If _DeleteZero Then
                Return "1"
            Else
                Return "0"
            End If
        End Get
        Set(ByVal value As String)
            _DeleteZero = (Val(value) = 1)
        End Set
    End Property

    Public Property X_str() As String
        Get
            Return _Xstr
        End Get
        Set(ByVal value As String)
            _Xstr = value
        End Set
    End Property

    Public Property Y_str() As String
        Get
            Return _Ystr
        End Get
        Set(ByVal value As String)
            _Ystr = value
        End Set
    End Property

    Public Property I_str() As String
        Get
            Return _Istr
        End Get
        Set(ByVal value As String)
            _Istr = value
        End Set
    End Property

    Public Property J_str() As String
        Get
            Return _Jstr
        End Get
        Set(ByVal value As String)
            _Jstr = value
        End Set
    End Property

    Public Property A_str() As String
        Get
            Return _Astr
        End Get
        Set(ByVal value As String)
            _Astr = value
        End Set
    End Property

    Public Property B_str() As String
        Get
            Return _Bstr
        End Get
        Set(ByVal value As String)
            _Bstr = value
        End Set
    End Property

    Public Property C_str() As String
        Get
            Return _Cstr
        End Get
        Set(ByVal value As String)
            _Cstr = value
        End Set
    End Property

    Public Property F_Str() As String
        Get
            Return _Fstr
        End Get
        Set(ByVal value As String)
            _Fstr = value
        End Set
    End Property

    Public Property G00str() As String
        Get
            Return _G00Str
        End Get
        Set(ByVal value As String)
            _G00Str = value
        End Set
    End Property

    Public Property G01str() As String
        Get
            Return _G01Str
        End Get
        Set(ByVal value As String)
            _G01Str = value
        End Set
    End Property

    Public Property G02str() As String
        Get
            Return _G02Str
        End Get
        Set(ByVal value As String)
            _G02Str = value
        End Set
    End Property

    Public Property G03str() As String
        Get
            Return _G03Str
        End Get
        Set(ByVal value As String)
            _G03Str = value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the live list, so callers that add to it change this object's settings
    ''' directly.
    ''' </summary>
    Public Property CuttingToolsON() As ArrayList
        Get
            Return _CuttingToolsON
        End Get
        Set(ByVal value As ArrayList)
            _CuttingToolsON = value
        End Set
    End Property

    Public Property CuttingToolsOFF() As ArrayList
        Get
            Return _CuttingToolsOFF
        End Get
        Set(ByVal value As ArrayList)
            _CuttingToolsOFF = value
        End Set
    End Property

    Public Property CodeNodeStr() As String
        Get
            Return _CodeNodeStr
        End Get
        Set(ByVal value As String)
            _CodeNodeStr = value
        End Set
    End Property

    Public Property CodeNodeStartNumber() As Long
        Get
            Return _CodeNodeStartNumber
        End Get
        Set(ByVal value As Long)
            _CodeNodeStartNumber = value
        End Set
    End Property

    Public Property CodeNodeAddNumber() As Integer
        Get
            Return _CodeNodeAddNumber
        End Get
        Set(ByVal value As Integer)
            _CodeNodeAddNumber = value
        End Set
    End Property

    Public Property CodeStart() As ArrayList
        Get
            Return _CodeStart
        End Get
        Set(ByVal value As ArrayList)
            _CodeStart = value
        End Set
    End Property

    Public Property CodeEnd() As ArrayList
        Get
            Return _CodeEnd
        End Get
        Set(ByVal value As ArrayList)
            _CodeEnd = value
        End Set
    End Property

    Public Property CodeStartSymbol() As String
        Get
            Return _CodeStartSymbol
        End Get
        Set(ByVal value As String)
            _CodeStartSymbol = value
        End Set
    End Property

    Public Property CodeEndSymbol() As String
        Get
            Return _CodeEndSymbol
        End Get
        Set(ByVal value As String)
            _CodeEndSymbol = value
        End Set
    End Property

    Public Property YisAng() As Boolean
        Get
            Return _YisAng
        End Get
        Set(ByVal value As Boolean)
            _YisAng = value
        End Set
    End Property

    Public Property YisAngWithString() As String
        Get
            If _YisAng Then
                Return "1"
            Else
                Return "0"
            End If
        End Get
        Set(ByVal value As String)
            _YisAng = (Val(value) = 1)
        End Set
    End Property

    Public Property IsCCW() As Boolean
        Get
            Return _IsCCW
        End Get
        Set(ByVal value As Boolean)
            _IsCCW = value
        End Set
    End Property

    Public Property IsCCWWithString() As String
        Get
            If _IsCCW Then
                Return "1"
            Else
                Return "0"
            End If
        End Get
        Set(ByVal value As String)
            _IsCCW = (Val(value) = 1)
        End Set
    End Property

    Public Property IsLToR() As Boolean
        Get
            Return _IsLToR
        End Get
        Set(ByVal value As Boolean)
            _IsLToR = value
        End Set
    End Property

    Public Property IsLToRWithString() As String
        Get
            If _IsLToR Then
                Return "1"
            Else
                Return "0"
            End If
        End Get
        Set(ByVal value As String)
            _IsLToR = (Val(value) = 1)
        End Set
    End Property

    Public Property HaveBRot() As Boolean
        Get
            Return _HaveBRot
        End Get
        Set(ByVal value As Boolean)
            _HaveBRot = value
        End Set
    End Property

    Public Property HaveBRotWithString() As String
        Get
            If _HaveBRot Then
                Return "1"
            Else
                Return "0"
            End If
        End Get
        Set(ByVal value As String)
            _HaveBRot = (Val(value) = 1)
        End Set
    End Property

    Public Property HaveCRot() As Boolean
        Get
            Return _HaveCRot
        End Get
        Set(ByVal value As Boolean)
            _HaveCRot = value
        End Set
    End Property

    Public Property HaveCRotWithString() As String
        Get
            If _HaveCRot Then
                Return "1"
            Else
                Return "0"
            End If
        End Get
        Set(ByVal value As String)
            _HaveCRot = (Val(value) = 1)
        End Set
    End Property

    Public Property BRotFXIsLToR() As Boolean
        Get
            Return _BRotFXIsLToR
        End Get
        Set(ByVal value As Boolean)
            _BRotFXIsLToR = value
        End Set
    End Property

    Public Property BRotFXIsLToRWithString() As String
        Get
            If _BRotFXIsLToR Then
                Return "1"
            Else
                Return "0"
            End If
        End Get
        Set(ByVal value As String)
            _BRotFXIsLToR = (Val(value) = 1)
        End Set
    End Property

    Public Property BRotMaxAng() As Double
        Get
            Return _BRotMaxAng
        End Get
        Set(ByVal value As Double)
            _BRotMaxAng = value
        End Set
    End Property

    Public Property BRotMinAng() As Double
        Get
            Return _BRotMinAng
        End Get
        Set(ByVal value As Double)
            _BRotMinAng = value
        End Set
    End Property

    Public Property CRotFXIsCCW() As Boolean
        Get
            Return _CRotFXIsCCW
        End Get
        Set(ByVal value As Boolean)
            _CRotFXIsCCW = value
        End Set
    End Property

    Public Property CRotFXIsCCWWithString() As String
        Get
            If _CRotFXIsCCW Then
                Return "1"
            Else
                Return "0"
            End If
        End Get
        Set(ByVal value As String)
            _CRotFXIsCCW = (Val(value) = 1)
        End Set
    End Property

    Public Property CRotMaxAng() As Double
        Get
            Return _CRotMaxAng
        End Get
        Set(ByVal value As Double)
            _CRotMaxAng = value
        End Set
    End Property

    Public Property CRotMinAng() As Double
        Get
            Return _CRotMinAng
        End Get
        Set(ByVal value As Double)
            _CRotMinAng = value
        End Set
    End Property

    Public Property AngleStp() As Double
        Get
            Return _AngleStp
        End Get
        Set(ByVal value As Double)
            _AngleStp = value
        End Set
    End Property

    Public Property LenStp() As Double
        Get
            Return _LenStp
        End Get
        Set(ByVal value As Double)
            _LenStp = value
        End Set
    End Property

    ''' <summary>
    ''' Reads a settings file line by line and applies each recognised numbered key through the
    ''' matching property. An empty FileName does nothing. A name that does not exist as given is
    ''' retried under the GcodeType folder of General.GetPath(); if that also fails, the call
    ''' returns silently with every setting unchanged. Nothing is reset first, so a second call
    ''' layers its file over the first.
    ''' </summary>
    Public Sub GetDataFromFile(Optional ByVal FileName As String = "")
        Dim sKey As String, sItem As String
        Dim sParts() As String, sValues() As String
        Dim lines As ArrayList
        Dim code As Double
        If FileName <> "" Then
            ' A bare name such as "EIA.txt" becomes General.GetPath() & "\GcodeType\EIA.txt", and
            ' the next line checks the combined path again.
            If Not IO.File.Exists(FileName) Then FileName = General.GetPath() & "\GcodeType\" & FileName
            If IO.File.Exists(FileName) Then
                lines = General.ReadFile(FileName)
                If lines.Count > 0 Then
                    For Each sLine As String In lines
                        ' Trimming the whole line lets indented keys and comments be recognised,
                        ' but spaces around the colon stay in the parts, so "2: nc" sets ExpName
                        ' to " nc".
                        sLine = Trim(sLine)
                        ' Lines starting with ';' are comments. Blank lines and lines without a
                        ' numeric key pass this test but give a key of 0, which matches no case
                        ' and is ignored.
                        If Left(sLine, 1) <> ";" Then
                            ' Splitting on every colon means a value that itself contains a colon
                            ' yields three or more parts and fails every Count() = 2 check, so
                            ' that line is ignored.
                            sParts = Split(sLine, ":")
                            sKey = sParts(0)
                            ' Val turns the key into a Double so decimal sub-keys like 25.1 can be
                            ' matched; "1.0" or "01" also match case 1, and trailing text such as
                            ' "3x" reads as 3.
                            code = Val(sKey)
                            ' A key that appears more than once is applied each time, so for
                            ' single-valued settings the last line wins.
                            Select Case code
                                Case 1
                                    If sParts.Count() = 2 Then GcodeTypeWithString = sParts(1)
                                Case 2
                                    If sParts.Count() = 2 Then ExpName = sParts(1)
                                Case 3
                                    ' Non-numeric text gives Val of 0, so a bad scale line sets
                                    ' Scale to 0 rather than keeping the default.
                                    If sParts.Count() = 2 Then Scale = Val(sParts(1))
                                Case 4
                                    ' CInt rounds the number to a whole value before the XsWs
                                    ' setter clamps it; for example, "4.6" becomes 5 and "9"
                                    ' becomes 5.
                                    If sParts.Count() = 2 Then XsWs = CInt(Val(sParts(1)))
                                Case 5
                                    If sParts.Count() = 2 Then HaveOffsetWithString = sParts(1)
                                Case 6
                                    If sParts.Count() = 2 Then HaveSpaceWithString = sParts(1)
                                Case 7
                                    If sParts.Count() = 2 Then JointCodeWithString = sParts(1)
                                Case 8
                                    If sParts.Count() = 2 Then DeleteZeroWithString = sParts(1)
                                Case 9
                                    If sParts.Count() = 2 Then
                                        sValues = Split(sParts(1), "/")
                                        If sValues.Count() >= 1 Then
                                            X_str = sValues(0)
                                            If sValues.Count() >= 2 Then
                                                Y_str = sValues(1)
                                                If sValues.Count() >= 3 Then
                                                    I_str = sValues(2)
                                                    If sValues.Count() >= 4 Then
                                                        J_str = sValues(3)
                                                        If sValues.Count() >= 5 Then
                                                            A_str = sValues(4)
                                                            If sValues.Count() >= 6 Then
                                                                B_str = sValues(5)
                                                                If sValues.Count() >= 7 Then
                                                                    C_str = sValues(6)
                                                                    If sValues.Count() >= 8 Then F_Str = sValues(7)
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                Case 10
                                    If sParts.Count() = 2 Then G00str = sParts(1)
                                Case 11
                                    If sParts.Count() = 2 Then G01str = sParts(1)
                                Case 12
                                    If sParts.Count() = 2 Then G02str = sParts(1)
                                Case 13
                                    If sParts.Count() = 2 Then G03str = sParts(1)
                                Case 14
                                    If sParts.Count() = 2 Then
                                        sValues = Split(sParts(1), "/")
                                        ' Each slash-separated item is appended, including empty
                                        ' ones from doubled or trailing slashes, and existing
                                        ' items are kept, so the ON list grows with every key 14
                                        ' line and every repeated load.
                                        For Each sItem In sValues
                                            CuttingToolsON.Add(sItem)
                                        Next
                                    End If
                                Case 15
                                    If sParts.Count() = 2 Then
                                        sValues = Split(sParts(1), "/")
                                        For Each sItem In sValues
                                            CuttingToolsOFF.Add(sItem)
                                        Next
                                    End If
                                Case 16
                                    If sParts.Count() = 2 Then CodeNodeStr = sParts(1)
                                Case 17
                                    If sParts.Count() = 2 Then
                                        ' Key 17 needs exactly two space-separated numbers, for
                                        ' example "10 5": the first goes to CodeNodeStartNumber
                                        ' and the second to CodeNodeAddNumber. A doubled space
                                        ' gives three parts and the line is ignored, while a
                                        ' non-numeric part makes CLng or CInt throw, and nothing
                                        ' here catches it.
                                        sValues = Split(sParts(1), " ")
                                        If sValues.Count() = 2 Then
                                            CodeNodeStartNumber = CLng(sValues(0))
                                            CodeNodeAddNumber = CInt(sValues(1))
                                        End If
                                    End If
                                Case 18
                                    If sParts.Count() = 2 Then
                                        ' Start lines are appended like the tool lists, one item
                                        ' per slash-separated part, and key 19 fills CodeEnd the
                                        ' same way.
                                        sValues = Split(sParts(1), "/")
                                        For Each sItem In sValues
                                            CodeStart.Add(sItem)
                                        Next
                                    End If
                                Case 19
                                    If sParts.Count() = 2 Then
                                        sValues = Split(sParts(1), "/")
                                        For Each sItem In sValues
                                            CodeEnd.Add(sItem)
                                        Next
                                    End If
                                Case 20
                                    If sParts.Count() = 2 Then CodeStartSymbol = sParts(1)
                                Case 21
                                    If sParts.Count() = 2 Then CodeEndSymbol = sParts(1)
                                Case 22
                                    If sParts.Count() = 2 Then YisAngWithString = sParts(1)
                                Case 23
                                    If sParts.Count() = 2 Then IsCCWWithString = sParts(1)
                                Case 24
                                    If sParts.Count() = 2 Then IsLToRWithString = sParts(1)
                                Case 25
                                    If sParts.Count() = 2 Then HaveBRotWithString = sParts(1)
                                ' Matches only when Val of the key equals the Double 25.1, as for
                                ' "25.1" or "25.10"; it is a key separate from 25.
                                Case 25.1
                                    ' The file number passes through General.Ator before it is
                                    ' stored, so the stored limit is that function's result, not
                                    ' the number as written; keys 25.2, 26.1 and 26.2 do the same.
                                    If sParts.Count() = 2 Then BRotMaxAng = General.Ator(Val(sParts(1)))
                                Case 25.2
                                    If sParts.Count() = 2 Then BRotMinAng = General.Ator(Val(sParts(1)))
                                Case 26
                                    If sParts.Count() = 2 Then HaveCRotWithString = sParts(1)
                                Case 26.1
                                    If sParts.Count() = 2 Then CRotMaxAng = General.Ator(Val(sParts(1)))
                                Case 26.2
                                    If sParts.Count() = 2 Then CRotMinAng = General.Ator(Val(sParts(1)))
                                Case 27
                                    If sParts.Count() = 2 Then BRotFXIsLToRWithString = sParts(1)
                                Case 28
                                    If sParts.Count() = 2 Then CRotFXIsCCWWithString = sParts(1)
                                Case 29
                                    ' AngleStp goes through the same General.Ator step as the
                                    ' rotation limits, while LenStp on key 30 is stored as Val
                                    ' reads it.
                                    If sParts.Count() = 2 Then AngleStp = General.Ator(Val(sParts(1)))
                                Case 30
                                    If sParts.Count() = 2 Then LenStp = Val(sParts(1))
                            End Select
                        End If
                    Next
                End If
            End If
        End If
    End Sub
End Class
