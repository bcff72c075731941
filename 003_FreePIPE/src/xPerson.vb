''' <summary>
''' Operator (the user named at Login).
''' </summary>
Public Class xPerson
    Private _Name As String
    Private _Birthday As Date
    Private _Sex As SexType
    Private _CompanoyName As String
    Private _Address As String
    Private _Email As String
    Private _Fax As String
    Private _Telephone As String
    Private _Mobile As String
    Private _Note As String

    Public Sub New(Optional ByVal Name_ As String = "FreeCAM", _
                   Optional ByVal Birthday_ As Date = #1/1/1980#, _
                   Optional ByVal Sex_ As SexType = SexType.Male, _
                   Optional ByVal CompanoyName_ As String = "N/A", _
                   Optional ByVal Address_ As String = "N/A", _
                   Optional ByVal Email_ As String = "N/A", _
                   Optional ByVal Fax_ As String = "N/A", _
                   Optional ByVal Telephone_ As String = "N/A", _
                   Optional ByVal Mobile_ As String = "N/A", _
                   Optional ByVal Note_ As String = "")
        Name = Name_
        Birthday = Birthday_
        Sex = Sex_
        CompanoyName = CompanoyName_
        Address = Address_
        Email = Email_
        Fax = Fax_
        Telephone = Telephone_
        _Mobile = Mobile_
        Note = Note_
    End Sub

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property
    Public Property Birthday() As Date
        Get
            Return _Birthday
        End Get
        Set(ByVal value As Date)
            _Birthday = value
        End Set
    End Property
    Public Property Sex() As SexType
        Get
            Return _Sex
        End Get
        Set(ByVal value As SexType)
            _Sex = value
        End Set
    End Property
    Public Property CompanoyName() As String
        Get
            Return _CompanoyName
        End Get
        Set(ByVal value As String)
            _CompanoyName = value
        End Set
    End Property
    Public Property Address() As String
        Get
            Return _Address
        End Get
        Set(ByVal value As String)
            _Address = value
        End Set
    End Property
    Public Property Email() As String
        Get
            Return _Email
        End Get
        Set(ByVal value As String)
            _Email = value
        End Set
    End Property
    Public Property Fax() As String
        Get
            Return _Fax
        End Get
        Set(ByVal value As String)
            _Fax = value
        End Set
    End Property
    Public Property Telephone() As String
        Get
            Return _Telephone
        End Get
        Set(ByVal value As String)
            _Telephone = value
        End Set
    End Property
    Public Property Note() As String
        Get
            Return _Note
        End Get
        Set(ByVal value As String)
            _Note = value
        End Set
    End Property

    ''' <summary>
    ''' The fields in constructor order, joined by "  ,  " (one line of Data\Persons.txt).
    ''' </summary>
    Public Function GetMe() As String
        Return Join(New String() {_Name, Format(_Birthday, "yyyy-MM-dd"), CInt(_Sex).ToString, _CompanoyName, _
                                  _Address, _Email, _Fax, _Telephone, _Mobile, _Note}, "  ,  ")
    End Function
    ''' <summary>
    ''' Reads a GetMe line back; a line without 10 parts leaves the person unchanged.
    ''' </summary>
    Public Sub SetMe(ByVal Str As String)
        Try
            Dim Strs() As String = Split(Str, "  ,  ")
            If Strs.Count = 10 Then
                _Name = Strs(0)
                _Birthday = CDate(Strs(1))
                _Sex = CType(CInt(Strs(2)), SexType)
                _CompanoyName = Strs(3)
                _Address = Strs(4)
                _Email = Strs(5)
                _Fax = Strs(6)
                _Telephone = Strs(7)
                _Mobile = Strs(8)
                _Note = Strs(9)
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
