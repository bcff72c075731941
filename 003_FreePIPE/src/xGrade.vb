''' <summary>
''' Plain holder of three settable values, a Name, a numeric Data and a Note, with no checks or
''' behaviour of its own; the two strings start as Nothing and Data starts at 0.
''' </summary>
Public Class xGrade
    Private _Name As String
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property
    Private _Data As Double
    Public Property Data() As Double
        Get
            Return _Data
        End Get
        Set(ByVal value As Double)
            _Data = value
        End Set
    End Property
    Private _Note As String
    Public Property Note() As String
        Get
            Return _Note
        End Get
        Set(ByVal value As String)
            _Note = value
        End Set
    End Property
End Class
