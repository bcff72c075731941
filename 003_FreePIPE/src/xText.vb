''' <summary>
''' A text shape (ShapeType "Text"). The drawing has no text figure, so DrawMe marks the text's
''' insertion point.
''' </summary>
Public Class xText
    Inherits xShape
    Private _Position As New xPoint

    Public Sub New(Optional ByVal Text_ As String = "", Optional ByVal X_ As Double = 0, Optional ByVal Y_ As Double = 0)
        MyBase.New(1000000, "0", "Text", "")
        Text = Text_
        _Position = New xPoint(X_, Y_, 0)
    End Sub

    Public Property Text() As String

    Public Property Position() As xPoint
        Get
            Return _Position
        End Get
        Set(ByVal value As xPoint)
            _Position = value
        End Set
    End Property

    Overloads Function DrawMe(ByRef DrawBox As vdControls.vdFramedControl) As Long
        _Position.Layer = Me.Layer
        Me.ID = _Position.DrawMe(DrawBox)
        Return Me.ID
    End Function
End Class
