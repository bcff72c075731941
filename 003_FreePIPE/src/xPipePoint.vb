''' <summary>
''' Holds one point on a pipe profile as an angle and a distance, with a copy constructor.
''' TransferToPoint turns it into an xPoint with X = Dis, Y = Ang * R and Z left at 0, so Ang 0.5
''' with R 100 gives Y 50. When R is 0 or negative it returns the origin unchanged.
''' </summary>
Public Class xPipePoint
    Private _Ang As Double, _Dis As Double

    Sub New(Optional ByVal Ang_ As Double = 0, Optional ByVal Dis_ As Double = 0)
        _Ang = Ang_
        _Dis = Dis_
    End Sub
    Sub New(ByVal Npp As xPipePoint)
        _Ang = Npp.Ang
        _Dis = Npp.Dis
    End Sub
    Public Property Ang() As Double
        Get
            Return _Ang
        End Get
        Set(ByVal value As Double)
            _Ang = value
        End Set
    End Property
    Public Property Dis() As Double
        Get
            Return _Dis
        End Get
        Set(ByVal value As Double)
            _Dis = value
        End Set
    End Property
    Public Function TransferToPoint(ByVal R As Double) As xPoint
        '将剖面点转化为基于模型中心点的三维点（当半径<=0时生成基点）
        TransferToPoint = New xPoint(0, 0, 0)
        Try
            If R > 0 Then
                TransferToPoint.X = Dis
                TransferToPoint.Y = Ang * R
            End If
        Catch ex As Exception
        End Try
    End Function
End Class
