''' <summary>
''' 管线材质
''' </summary>
<Serializable()> Public Class xMaterial
#Region " 变量声明 "
    Private _Name As String                        'Name材质名称
    Private _Grade As String                       'Grade等级
    Private _Density As Double                     'Density密度
    Private _CutType As CutStyle = CutStyle.All    'Cut Length Type切割长度类型
    Private _Yield As Double                       'Yield屈服(MPa)
    Private _Tensile As Double                     'Tensile抗拉强度(MPa)
    Private _Note As String                        'Note备注
#End Region
#Region " 初始化 "
    ''' <summary>
    ''' Every value goes through the property setters, so the range checks below apply and an
    ''' out-of-range argument is replaced by that property's fallback.
    ''' </summary>
    Public Sub New(Optional ByVal Name_ As String = "Q235-A", _
                   Optional ByVal Grade_ As String = "235", _
                   Optional ByVal Density_ As Double = 7.85, _
                   Optional ByVal CutType_ As CutStyle = CutStyle.All, _
                   Optional ByVal Yield_ As Double = 235, _
                   Optional ByVal Tensile_ As Double = 410, _
                   Optional ByVal Note_ As String = "")
        Name = Name_
        Grade = Grade_
        Density = Density_
        CutType = CutType_
        Yield = Yield_
        Tensile = Tensile_
        Note = Note_
    End Sub
    ''' <summary>
    ''' The copy also passes through the setters. A source filled by SetMe, which bypasses the
    ''' checks, can therefore yield a copy whose values differ from the source.
    ''' </summary>
    Public Sub New(ByVal OldMaterial As xMaterial)
        Name = OldMaterial.Name
        Grade = OldMaterial.Grade
        Density = OldMaterial.Density
        CutType = OldMaterial.CutType
        Yield = OldMaterial.Yield
        Tensile = OldMaterial.Tensile
        Note = OldMaterial.Note
    End Sub
#End Region
#Region " 定义属性 "
    ''' <summary>
    ''' Name材质名称
    ''' </summary>
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
        End Set
    End Property
    ''' <summary>
    ''' Grade等级
    ''' </summary>
    Public Property Grade() As String
        Get
            Return _Grade
        End Get
        Set(ByVal value As String)
            _Grade = value
        End Set
    End Property
    ''' <summary>
    ''' Density密度
    ''' </summary>
    Public Property Density() As Double
        Get
            Return _Density
        End Get
        Set(ByVal value As Double)
            ' The accepted range is open at both ends: 0, negatives, 50 and above all store 7.85,
            ' and NaN fails both comparisons and also falls back.
            If value > 0 And value < 50 Then
                _Density = value
            Else
                _Density = 7.85
            End If
        End Set
    End Property
    ''' <summary>
    ''' Cut Length Type切割长度类型
    ''' </summary>
    Public Property CutType() As CutStyle
        Get
            Return _CutType
        End Get
        Set(ByVal value As CutStyle)
            _CutType = value
        End Set
    End Property
    ''' <summary>
    ''' Yield屈服(MPa)
    ''' </summary>
    Public Property Yield() As Double
        Get
            Return _Yield
        End Get
        Set(ByVal value As Double)
            ' Values outside the open range 0 to 2000, such as 2500, store 235.
            If value > 0 And value < 2000 Then
                _Yield = value
            Else
                _Yield = 235
            End If
        End Set
    End Property
    ''' <summary>
    ''' Tensile抗拉强度(MPa)
    ''' </summary>
    Public Property Tensile() As Double
        Get
            Return _Tensile
        End Get
        Set(ByVal value As Double)
            ' The fallback of 440 differs from the constructor default of 410; for example,
            ' setting 5000 stores 440.
            If value > 0 And value < 4000 Then
                _Tensile = value
            Else
                _Tensile = 440
            End If
        End Set
    End Property
    ''' <summary>
    ''' Note备注
    ''' </summary>
    Public Property Note() As String
        Get
            Return _Note
        End Get
        Set(ByVal value As String)
            _Note = value
        End Set
    End Property
#End Region

#Region " 合并字符串 "
    ''' <summary>
    ''' 合并字符串(获取属性用于保存)
    ''' </summary>
    Public Function GetMe() As String
        ' Fields are joined in a fixed order with a separator of two spaces, a comma and two
        ' spaces. CutType is written as its numeric value, and numbers use the current culture's
        ' formatting. SetMe relies on this order.
        GetMe = _Name & "  ,  " & _
        _Grade & "  ,  " & _
        _Density & "  ,  " & _
        _CutType & "  ,  " & _
        _Yield & "  ,  " & _
        _Tensile & "  ,  " & _
        _Note
    End Function
    ''' <summary>
    ''' 拆分字符串(设置属性)
    ''' </summary>
    Public Sub SetMe(ByVal Str As String)
        Try
            ' Only a split into exactly seven parts is applied; any other count, such as a Note
            ' containing the separator, changes nothing.
            Dim Strs() As String = Split(Str, "  ,  ")
            If Strs.Count = 7 Then
                _Name = Strs(0)
                _Grade = Strs(1)
                ' Fields are written directly and skip the setter range checks. A parse failure
                ' partway through leaves the earlier fields updated, and the exception is
                ' discarded.
                _Density = CDbl(Strs(2))
                ' The integer is cast to CutStyle without checking that it names a defined member.
                _CutType = CType(CInt(Strs(3)), CutStyle)
                _Yield = CDbl(Strs(4))
                _Tensile = CDbl(Strs(5))
                _Note = Strs(6)
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

End Class
