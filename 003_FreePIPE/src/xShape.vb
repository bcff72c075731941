' Base class for drawing entities, holding an ID, layer name, type tag, note, selection flag and a
' string-keyed attribute table. Length, GetArea and DrawMe choose the work by the ShapeType
' string, ignoring case, and cast Me to the matching derived class. The tag must therefore match
' the object's real class, or DirectCast throws InvalidCastException. DrawMe replaces the ID with
' the one returned by the derived draw call. GetLayerByName searches the layers of the control's
' active document by name.
Imports VectorDraw.Professional.vdObjects
Imports vdControls
Imports VectorDraw.Professional.ActionUtilities
Imports VectorDraw.Actions
Imports VectorDraw.Geometry
Imports VectorDraw.Professional.Constants
Imports VectorDraw.Professional.vdFigures
Imports VectorDraw.Professional.vdCollections
Imports VectorDraw.Professional.vdPrimaries
Imports System.Collections
Imports VectorDraw.Serialize

Public Class xShape

    ''' <summary>
    ''' DrawMe overwrites this with whatever the derived class's DrawMe returns.
    ''' </summary>
    Private _ID As Int64
    Private _Layer As String = "0"
    Private _ShapeType As String = "Shape"
    Private _Attribute As New Hashtable
    Private _Selected As Boolean = False
    Private _Note As String

    ''' <summary>
    ''' Defaults give ID 1000000, layer "0" and type "Shape".
    ''' </summary>
    Public Sub New(Optional ByVal ID_ As Int64 = 1000000, Optional ByVal Layer_ As String = "0", Optional ByVal ShapeType_ As String = "Shape", Optional ByVal Note_ As String = "")
        ID = ID_
        Layer = Layer_
        ShapeType = ShapeType_
        Note = Note_
    End Sub

    Public Sub New(ByVal Shape As xShape)
        ID = Shape.ID
        Layer = Shape.Layer
        ShapeType = Shape.ShapeType
        ' Copies the Hashtable reference, not its entries, so AddAtt on the copy also changes the
        ' source's attributes. Selected is not copied and starts as False.
        Attribute = Shape.Attribute
        Note = Shape.Note
    End Sub

    Public Property ID() As Int64
        Get
            Return _ID
        End Get
        Set(ByVal Value As Int64)
            _ID = Value
        End Set
    End Property

    Public Property Layer() As String
        Get
            Return _Layer
        End Get
        Set(ByVal Value As String)
            _Layer = Value
        End Set
    End Property

    Public Property ShapeType() As String
        Get
            Return _ShapeType
        End Get
        Set(ByVal Value As String)
            _ShapeType = Value
        End Set
    End Property

    Public Property Attribute() As Hashtable
        Get
            Return _Attribute
        End Get
        Set(ByVal Value As Hashtable)
            _Attribute = Value
        End Set
    End Property

    Public Sub AddAtt(ByVal Name As String, ByVal Num As String)
        Try
            ' Hashtable.Add throws on a duplicate or Nothing key; the message is shown and any
            ' existing value stays unchanged.
            _Attribute.Add(Name, Num)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Function GetAtt(ByVal Name As String) As String
        Dim a As String = ""
        Try
            ' A missing key returns "" rather than Nothing.
            If _Attribute.ContainsKey(Name) Then
                a = _Attribute(Name)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return a
    End Function

    Public Property Selected() As Boolean
        Get
            Return _Selected
        End Get
        Set(ByVal Value As Boolean)
            _Selected = Value
        End Set
    End Property

    Public Property Note() As String
        Get
            Return _Note
        End Get
        Set(ByVal Value As String)
            _Note = Value
        End Set
    End Property

    Public Function Length() As Double
        Dim tmp As Double
        ' UCase lets "Line" and "LINE" match alike. Types not listed, such as "POINT" or "TEXT",
        ' fall to Case Else and return 0, the Double default.
        Select Case UCase(_ShapeType)
            Case "LINE"
                Dim LnShape As xLine = DirectCast(Me, xLine)
                tmp = LnShape.Length()
            Case "CIRCLE"
                Dim CircShape As xCircle = DirectCast(Me, xCircle)
                tmp = CircShape.Length()
            Case "ARC"
                Dim ArcShape As xArc = DirectCast(Me, xArc)
                tmp = ArcShape.Length()
            Case "POLYLINE"
                Dim PlineShape As xPolyline = DirectCast(Me, xPolyline)
                tmp = PlineShape.Length()
            Case Else

        End Select
        Return tmp
    End Function

    Public Function GetArea() As Double
        Dim tmp As Double
        ' Only circle, arc and polyline have an area here; a "LINE" shape returns 0.
        Select Case UCase(_ShapeType)
            Case "CIRCLE"
                Dim CircShape As xCircle = DirectCast(Me, xCircle)
                tmp = CircShape.GetArea()
            Case "ARC"
                Dim ArcShape As xArc = DirectCast(Me, xArc)
                tmp = ArcShape.GetArea()
            Case "POLYLINE"
                Dim PlineShape As xPolyline = DirectCast(Me, xPolyline)
                tmp = PlineShape.GetArea()
            Case Else

        End Select
        Return tmp
    End Function

    Public Function DrawMe(ByRef DrawBox As vdFramedControl) As Int64
        ' For a type not listed, ID is left unchanged and returned as it is.
        Select Case UCase(_ShapeType)

            Case "POINT"
                Dim PointShape As xPoint = DirectCast(Me, xPoint)
                ID = PointShape.DrawMe(DrawBox)

            Case "LINE"
                Dim LnShape As xLine = DirectCast(Me, xLine)
                ID = LnShape.DrawMe(DrawBox)

            Case "CIRCLE"
                Dim CircShape As xCircle = DirectCast(Me, xCircle)
                ID = CircShape.DrawMe(DrawBox)

            Case "ARC"
                Dim ArcShape As xArc = DirectCast(Me, xArc)
                ID = ArcShape.DrawMe(DrawBox)

            Case "POLYLINE"
                Dim PlineShape As xPolyline = DirectCast(Me, xPolyline)
                ID = PlineShape.DrawMe(DrawBox)

            Case "TEXT"
                Dim TextShape As xText = DirectCast(Me, xText)
                ID = TextShape.DrawMe(DrawBox)

            Case Else

        End Select

        Return ID
    End Function

    ''' <summary>
    ''' Scans every layer without stopping early, so with duplicate names the last match wins.
    ''' Returns Nothing when no layer matches or the document has no layers.
    ''' </summary>
    Public Function GetLayerByName(ByVal LayerName As String, ByRef DrawBox As vdControls.vdFramedControl) As VectorDraw.Professional.vdPrimaries.vdLayer
        Dim tmpID As Long
        Dim tmpCount As Long
        Dim tmpLayer As New VectorDraw.Professional.vdPrimaries.vdLayer
        Dim RetLayer As New VectorDraw.Professional.vdPrimaries.vdLayer
        RetLayer = Nothing
        tmpCount = DrawBox.BaseControl.ActiveDocument.Layers.Count
        If tmpCount > 0 Then
            For tmpID = 0 To tmpCount - 1
                ' Item takes an Integer index, hence the CInt on the Long loop counter.
                tmpLayer = DrawBox.BaseControl.ActiveDocument.Layers.Item(CInt(tmpID))
                If tmpLayer.Name = LayerName Then
                    RetLayer = tmpLayer
                End If
            Next tmpID
        End If
        GetLayerByName = RetLayer
    End Function

End Class
