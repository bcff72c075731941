' Holds a 2D path as xPoint vertices plus one bulge per segment. Bulge i shapes the piece from
' point i to i+1: 0 is straight, and any other value is an arc rebuilt by SpandEptoArc, so _Points
' and _Bulges stay paired by index. Length, area, nearest-point, tangent and sampling queries walk
' the segments in order this way. AddLinetoNow, AddArctoNow and AddaPolylinetoMe join pieces by
' matching ends within tolerances, reversing with SetFX where needed. Offset shifts each segment
' with SpEpBulToOffset and stitches the corners with Add2pBulToPsBs. DrawMe, DrawToBlock, Part and
' ToStrings/FromStrings carry the path out to VectorDraw entities and to text.
Imports VectorDraw.Geometry
Imports VectorDraw.Professional.vdFigures
Imports VectorDraw.Professional.vdObjects
Imports VectorDraw.Professional.vdPrimaries
Imports VectorDraw.Serialize


''' <summary>
''' A bulge is treated as the tangent of a quarter of the arc's included angle. SpandEptoArc takes
''' Atan of it as that quarter angle, and Add2pBulToPsBs writes Tan(Dangle / 4) when it bridges a
''' corner with an arc.
''' </summary>
Public Class xPolyline
    Inherits xShape

    ''' <summary>
    ''' Vertices in path order. Entries are cast to xPoint wherever they are read. StartPoint,
    ''' EndPoint and the Closed getter index this list directly and need at least one entry.
    ''' </summary>
    Private _Points As ArrayList = New ArrayList
    ''' <summary>
    ''' Bulge of each segment, stored as a boxed Double; index i belongs to the segment from point i
    ''' to point i+1. Length, GetSl, GetSplitPoints and the other per-segment loops read _Bulges(i)
    ''' for every segment, so the list needs at least Points.Count - 1 entries. SetFX and
    ''' AddaPolylinetoMe trim any entries beyond that.
    ''' </summary>
    Private _Bulges As ArrayList = New ArrayList
    ''' <summary>
    ''' Explicit closed flag. The Closed getter also reports True when the first and last points lie
    ''' within MaxJoinClearance, whatever this flag says.
    ''' </summary>
    Private _Closed As Boolean = False
    Private _Width As Double
    ''' <summary>
    ''' Pieces built by the latest BreakToArcsAndLines call. GetPtoMeDis, GetPtoMePer and
    ''' Insetbyline rebuild it and read it straight after, so later vertex edits never leave them
    ''' reading stale pieces.
    ''' </summary>
    Private _SplitList As New ArrayList
    ''' <summary>
    ''' Pieces joined into this path, in join order. When this list is empty and the path is not,
    ''' the join methods first record a copy of the path. The SubPl getter pushes this path's layer
    ''' onto every entry.
    ''' </summary>
    Private _SubPL As New ArrayList
    ''' <summary>
    ''' Builds an empty path. The Closed assignment finds no points, so it only sets the flag. SubPl
    ''' starts empty here, whereas the other two constructors put one entry in it.
    ''' </summary>
    Public Sub New()
        MyBase.New(1000000, "0", "Polyline", "")
        Me.Points = New ArrayList
        Me.Bulges = New ArrayList
        Me.Closed = False
        Me.Width = 0
        Me.SubPl = New ArrayList
    End Sub
    ''' <summary>
    ''' Uses the caller's ArrayList objects as they are, so later changes through either reference
    ''' affect this path. Passing Closed_ = True for a path whose ends are apart appends a copy of
    ''' the first point, with bulge 0, to that same list.
    ''' </summary>
    Public Sub New(ByVal Points_ As ArrayList, ByVal Bulges_ As ArrayList, _
                   Optional ByVal Width_ As Double = 0, _
                   Optional ByVal Closed_ As Boolean = False)
        MyBase.New(1000000, "0", "Polyline", "")
        Me.Points = Points_
        Me.Bulges = Bulges_
        Me.Width = Width_
        ' Closed is assigned after Points and Bulges because its setter edits those lists.
        Me.Closed = Closed_
        Me.SubPl = New ArrayList
        ' The path records itself as its own first sub-piece.
        Me.SubPl.Add(Me)

    End Sub
    ''' <summary>
    ''' Deep copy of the vertices: each point is a new xPoint, so moving the copy's vertices leaves
    ''' the source unchanged. Bulges are Double values and are copied one by one.
    ''' </summary>
    Public Sub New(ByVal InPolyline As xPolyline)
        MyBase.New(InPolyline)
        ShapeType = "Polyline"
        Dim TmpP As xPoint
        Dim tmpa As Double
        _Points.Clear()
        If InPolyline.Points.Count > 0 Then
            For Each TmpP In InPolyline.Points
                _Points.Add(New xPoint(TmpP))
            Next
        End If
        _Bulges.Clear()
        If InPolyline.Bulges.Count > 0 Then
            For Each tmpa In InPolyline.Bulges
                _Bulges.Add(tmpa)
            Next
        End If
        Me.Width = InPolyline.Width
        ' Runs the setter while this copy's _Closed is still False. If the source is flagged
        ' closed but its ends are farther apart than MaxJoinClearance, a closing vertex is
        ' appended here, so the copy can hold one more point than the source.
        Me.Closed = InPolyline.Closed
        Me.SubPl = New ArrayList
        ' The sub-piece list refers to the source object, not to the copy.
        Me.SubPl.Add(InPolyline)

    End Sub
    ''' <summary>
    ''' Returns the stored first vertex object, not a copy, so changing it changes the path.
    ''' </summary>
    Public ReadOnly Property StartPoint() As xPoint
        Get
            Return _Points(0)
        End Get
    End Property

    ''' <summary>
    ''' Same object as the last list entry. Needs at least one point.
    ''' </summary>
    Public ReadOnly Property EndPoint() As xPoint
        Get
            Return _Points(_Points.Count - 1)
        End Get
    End Property
    ''' <summary>
    ''' Replaces the list reference without checking it against Bulges; the caller keeps the two in
    ''' step.
    ''' </summary>
    Public Property Points() As ArrayList
        Get
            Return _Points
        End Get
        Set(ByVal Value As ArrayList)
            _Points = Value
        End Set
    End Property
    Public Property Bulges() As ArrayList
        Get
            Return _Bulges
        End Get
        Set(ByVal Value As ArrayList)
            _Bulges = Value
        End Set
    End Property
    ''' <summary>
    ''' Forces exactly Points.Count - 1 bulges: pads with 0 when short, otherwise keeps only the
    ''' first Points.Count - 1. With 4 points and 1 bulge, two zeros are added. With 4 points and 5
    ''' bulges, a new list of the first 3 replaces the old one.
    ''' </summary>
    Private Sub SetBulgesWS()
        Dim i As Long
        Dim tmpBs As New ArrayList
        If _Bulges.Count < _Points.Count - 1 Then
            For i = _Bulges.Count To _Points.Count - 2
                _Bulges.Add(0)
            Next
        Else
            For i = 0 To _Points.Count - 2
                tmpBs.Add(_Bulges(i))
            Next
            _Bulges = tmpBs
        End If
    End Sub

    ''' <summary>
    ''' Closure is judged by geometry first: ends closer than MaxJoinClearance count as closed even
    ''' when _Closed is False. Reading this needs at least one point. EP holds the first point and
    ''' SP the last.
    ''' </summary>
    Public Property Closed() As Boolean
        Get
            Dim EP As xPoint = Points(0)
            Dim SP As xPoint = Points(Points.Count - 1)
            If EP.Distance(SP) < MySet.MaxJoinClearance Then
                Return True
            Else
                Return _Closed
            End If
        End Get
        Set(ByVal Value As Boolean)

            ' Only a change of state edits the points. Opening (True to False) a path whose ends
            ' coincide drops the duplicate last vertex, and drops its bulge only when there is
            ' exactly one bulge per segment. Closing (False to True) a path whose ends are apart
            ' appends a copy of the first point with a straight bulge. Example: closing
            ' (0,0),(10,0),(10,10),(0,10) gives five points ending at (0,0), with four bulges.
            Try

                If _Points.Count > 0 Then

                    Dim i As Long = _Points.Count - 1
                    Dim EP As xPoint = _Points(0)
                    Dim SP As xPoint = _Points(i)
                    If _Closed And Value = False Then
                        If EP.Distance(SP) < MySet.MaxJoinClearance Then
                            _Points.RemoveAt(i)
                            If _Bulges.Count = i Then
                                _Bulges.RemoveAt(i - 1)
                            End If
                        End If
                    ElseIf _Closed = False And Value = True Then
                        If EP.Distance(SP) > MySet.MaxJoinClearance Then
                            _Points.Add(New xPoint(EP))
                            _Bulges.Add(0.0)
                        End If
                    End If

                End If
            Catch ex As Exception

            End Try
            ' The flag is stored even if the point edits above failed, since any exception there
            ' is swallowed.
            _Closed = Value
        End Set
    End Property

    Public Property Width() As Double
        Get
            Return _Width
        End Get
        Set(ByVal Value As Double)
            ' Negative widths are clamped to 0.
            If Value >= 0 Then
                _Width = Value
            Else
                _Width = 0
            End If
        End Set
    End Property
    ''' <summary>
    ''' Shortest distance from Ap to any piece. BreakToArcsAndLines only splits polylines of two
    ''' or more points, so with fewer this returns 1e200. An exception ends it with whatever value
    ''' was set so far (0 if none).
    ''' </summary>
    Public Function GetPtoMeDis(ByVal Ap As xPoint) As Double
        Dim TmpArr As New ArrayList
        Dim i As Long
        Try
            ' Rebuilds _SplitList from the current vertices, padding any missing bulges, so the
            ' distance reflects edits made since the last call.
            BreakToArcsAndLines()
            If _SplitList.Count > 0 Then
                Dim tmps As xShape
                Dim tmpL As xLine
                Dim tmpA As xArc
                For i = 0 To _SplitList.Count - 1
                    tmps = _SplitList(i)
                    ' Pieces are told apart by ShapeType, compared in upper case. A piece of any
                    ' other type adds no distance.
                    If UCase(tmps.ShapeType) = "LINE" Then
                        tmpL = tmps
                        TmpArr.Add(tmpL.GetPtoMeDis(Ap))

                    ElseIf UCase(tmps.ShapeType) = "ARC" Then
                        tmpA = tmps
                        TmpArr.Add(tmpA.GetPtoMeDis(Ap))

                    End If
                Next
            End If
            ' Takes the smallest of the per-piece distances, starting from the first.
            If TmpArr.Count > 0 Then
                GetPtoMeDis = TmpArr(0)
                For i = 0 To TmpArr.Count - 1
                    GetPtoMeDis = Math.Min(GetPtoMeDis, TmpArr(i))
                Next

            Else
                GetPtoMeDis = 1.0E+200
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Nearest point on the path to Ap, chosen among each piece's GetPtoMePer result. With no
    ''' pieces (fewer than two points) it stays (0,0,0).
    ''' </summary>
    Public Function GetPtoMePer(ByVal Ap As xPoint) As xPoint
        Dim TmpArr As New ArrayList
        ' Starts at the origin so that a failure inside the Try still returns a point.
        GetPtoMePer = New xPoint(0, 0, 0)
        Try
            BreakToArcsAndLines()
            If _SplitList.Count > 0 Then
                Dim i As Long
                Dim tmps As xShape
                Dim tmpL As xLine
                Dim tmpA As xArc
                For i = 0 To _SplitList.Count - 1
                    tmps = _SplitList(i)
                    If UCase(tmps.ShapeType) = "LINE" Then
                        tmpL = tmps
                        TmpArr.Add(tmpL.GetPtoMePer(Ap))

                    ElseIf UCase(tmps.ShapeType) = "ARC" Then
                        tmpA = tmps
                        TmpArr.Add(tmpA.GetPtoMePer(Ap))

                    End If
                Next
                ' Keeps the candidate nearest Ap. The strict < keeps the earlier piece on ties,
                ' and each kept point is copied so the caller can change it freely.
                If TmpArr.Count > 0 Then
                    GetPtoMePer = New xPoint(CType(TmpArr(0), xPoint))
                    For i = 1 To TmpArr.Count - 1
                        Dim tmpP As xPoint = TmpArr(i)
                        If tmpP.Distance(Ap) < GetPtoMePer.Distance(Ap) Then
                            GetPtoMePer = New xPoint(tmpP)
                        End If
                    Next
                Else
                    ' Reached only when pieces exist but none has a LINE or ARC ShapeType.
                    GetPtoMePer = New xPoint(-1.0E+200, -1.0E+200, 0)
                End If
            End If
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Every read sets each entry's Layer to this path's layer before returning the list. The
    ''' entries are the stored objects, so a source polyline kept by the copy constructor also takes
    ''' this layer. Removing and reinserting at the same index keeps the order. An entry that is not
    ''' an xShape stops the loop at that index.
    ''' </summary>
    Public Property SubPl() As ArrayList
        Get
            Dim i As Long
            Dim SubS As New xShape(1000000, "0", "Shape", "")
            Try
                If _SubPL.Count > 0 Then

                    For i = 0 To _SubPL.Count - 1
                        SubS = _SubPL(i)
                        SubS.Layer = Me.Layer

                        _SubPL.RemoveAt(i)
                        _SubPL.Insert(i, SubS)

                    Next
                End If
            Catch ex As Exception

            End Try
            Return _SubPL
        End Get
        Set(ByVal Value As ArrayList)
            _SubPL = Value
        End Set
    End Property

    ''' <summary>
    ''' Appends a vertex and the bulge of the new last segment. The pairing holds only when _Bulges
    ''' has exactly Points.Count - 1 entries beforehand. If there is a trailing extra bulge, that
    ''' extra one shapes the new segment and Ab sits beyond the last segment.
    ''' </summary>
    Public Sub Addpointtoend(ByVal Ap As xPoint, _
                   Optional ByVal Ab As Double = 0)
        Try
            If Not IsDBNull(Ap) Then
                _Points.Add(Ap)
                _Bulges.Add(Ab)
            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Looser closure test than Closed: beyond the Closed check, it compares early points with late
    ''' ones. With more than 8 points it compares the first three against the last three (9 pairs).
    ''' With 7 or 8 points it compares the first two against the last two, and with 5 or 6 only the
    ''' first and last. Four or fewer points give False. Example: 10 points where point 2 lies
    ''' within MaxJoinClearance of point 8 give True.
    ''' </summary>
    Public Function ReConfirmClosed() As Boolean
        If Closed Then Return Closed
        Try
            Dim i, j As Long
            ' When no pair matches, the function ends without a Return and yields its default,
            ' False.
            If Points.Count > 8 Then
                For i = 0 To 2
                    For j = Points.Count - 1 To Points.Count - 3 Step -1
                        Dim SP As xPoint = Points(i)
                        Dim EP As xPoint = Points(j)
                        ' Uses <=, so a gap exactly equal to MaxJoinClearance counts here, though
                        ' the Closed getter, which uses <, would not count it.
                        If SP.Distance(EP) <= MySet.MaxJoinClearance Then
                            Return True
                        End If
                    Next
                Next

            ElseIf Points.Count > 6 Then
                For i = 0 To 2 - 1
                    For j = Points.Count - 1 To Points.Count - 2 Step -1
                        Dim SP As xPoint = Points(i)
                        Dim EP As xPoint = Points(j)
                        If SP.Distance(EP) <= MySet.MaxJoinClearance Then
                            Return True
                        End If
                    Next
                Next
            ElseIf Points.Count > 4 Then
                Dim SP As xPoint = Points(0)
                Dim EP As xPoint = Points(Points.Count - 1)
                If SP.Distance(EP) <= MySet.MaxJoinClearance Then
                    Return True
                End If
            Else
                Return False
            End If
        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Prepends a vertex by reversing, appending and reversing back. Ap becomes index 0 and Ab
    ''' becomes bulge 0, the segment from Ap to the old first point, so Ab must already describe
    ''' that direction. Each call costs two full reversals of both lists.
    ''' </summary>
    Public Sub Addapointtostart(ByVal Ap As xPoint, _
                   Optional ByVal Ab As Double = 0)
        Try
            _Points.Reverse()
            _Points.Add(Ap)
            _Points.Reverse()

            _Bulges.Reverse()
            _Bulges.Add(Ab)
            _Bulges.Reverse()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Joins a straight line at whichever path end it touches within 0.0001, trying start-to-start,
    ''' start-to-end, end-to-start and end-to-end in that order. Only the far end of the line is
    ''' added, with bulge 0. A line touching neither end leaves the path unchanged. The work sits in
    ''' Finally, so it runs once Ic is set.
    ''' </summary>
    Public Sub AddLinetoNow(ByVal Inline As xLine)
        Dim Ic As Long
        Try
            Ic = _Points.Count - 1
        Catch ex As Exception

        Finally
            ' An empty path takes both line ends and stores the line itself as its first
            ' sub-piece.
            If _Points.Count < 1 Then
                _Points.Add(Inline.Sp)
                _Points.Add(Inline.Ep)
                _Bulges.Add(0)

                _SubPL.Add(Inline)
            Else
                If Inline.Sp.Distance(Points(0)) < 0.0001 Then
                    Addapointtostart(Inline.Ep, 0)
                    ' Before the first recorded join, a copy of the path as it now stands (new
                    ' vertex included) goes into _SubPL, followed by the line itself.
                    If _SubPL.Count < 1 Then
                        _SubPL.Add(New xPolyline(Me))
                    End If
                    _SubPL.Add(Inline)

                ElseIf Inline.Sp.Distance(Points(Ic)) < 0.0001 Then
                    Addpointtoend(Inline.Ep, 0)
                    If _SubPL.Count < 1 Then
                        _SubPL.Add(New xPolyline(Me))
                    End If
                    _SubPL.Add(Inline)

                ElseIf Inline.Ep.Distance(Points(0)) < 0.0001 Then
                    Addapointtostart(Inline.Sp, 0)
                    If _SubPL.Count < 1 Then
                        _SubPL.Add(New xPolyline(Me))
                    End If
                    _SubPL.Add(Inline)

                ElseIf Inline.Ep.Distance(Points(Ic)) < 0.0001 Then
                    Addpointtoend(Inline.Sp, 0)
                    If _SubPL.Count < 1 Then
                        _SubPL.Add(New xPolyline(Me))
                    End If
                    _SubPL.Add(Inline)
                End If
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Joins an arc at a touching path end within 0.001, trying the same four end pairings as
    ''' AddLinetoNow. Bul is the arc's bulge from its start point to its end point. When the new
    ''' segment runs the other way along the arc, the bulge is negated, following the same rule
    ''' SetFX applies when it reverses a path.
    ''' </summary>
    Public Sub AddArctoNow(ByVal Inarc As xArc)
        Dim Sp As New xPoint(0, 0, 0)
        Dim Ep As New xPoint(0, 0, 0)
        Sp = Inarc.GetStartPoint
        Ep = Inarc.GetEndPoint
        Dim Bul As Double = Inarc.GetBulge
        Dim Ic As Long
        Try
            Ic = _Points.Count - 1
        Catch ex As Exception
        Finally
            ' Ic < 0 means there are no points yet, so the arc becomes the whole path.
            If Ic < 0 Then
                _Points.Add(Sp)
                _Points.Add(Ep)
                _Bulges.Add(Bul)
                _SubPL.Add(Inarc)

            Else
                If Sp.Distance(_Points(0)) < 0.001 Then
                    ' The new first segment runs from Ep to Sp, against the arc, hence -Bul.
                    Addapointtostart(Ep, Bul * -1)
                    If _SubPL.Count < 1 Then
                        _SubPL.Add(New xPolyline(Me))
                    End If
                    _SubPL.Add(Inarc)
                ElseIf Sp.Distance(_Points(Ic)) < 0.001 Then
                    ' The new last segment runs from Sp to Ep, with the arc, so Bul stays as it
                    ' is.
                    Addpointtoend(Ep, Bul)
                    If _SubPL.Count < 1 Then
                        _SubPL.Add(New xPolyline(Me))
                    End If
                    _SubPL.Add(Inarc)

                ElseIf Ep.Distance(_Points(0)) < 0.001 Then
                    ' The new first segment runs from Sp to Ep, with the arc.
                    Addapointtostart(Sp, Bul)
                    If _SubPL.Count < 1 Then
                        _SubPL.Add(New xPolyline(Me))
                    End If
                    _SubPL.Add(Inarc)

                ElseIf Ep.Distance(_Points(Ic)) < 0.001 Then
                    ' The new last segment runs from Ep to Sp, against the arc.
                    Addpointtoend(Sp, Bul * -1)
                    If _SubPL.Count < 1 Then
                        _SubPL.Add(New xPolyline(Me))
                    End If
                    _SubPL.Add(Inarc)
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Joins another open path at the first end pairing within MaxJoinClearance, trying end-start,
    ''' end-end, start-start and start-end in that order. Returns True once a join completes;
    ''' exceptions are swallowed. InPolyline's first vertex in join order is dropped because it
    ''' coincides with the vertex already here. InPolyline may be reversed in place by SetFX and
    ''' stays reversed.
    ''' </summary>
    Public Function AddaPolylinetoMe(ByRef InPolyline As xPolyline) As Boolean
        Dim i As Long
        Dim Tmpa As New ArrayList
        AddaPolylinetoMe = False
        Try
            ' OrElse keeps Closed from being read on an empty path, whose getter indexes
            ' Points(0). Because of the And, ReConfirmClosed is always evaluated on InPolyline. A
            ' path that is closed by either test is never joined.
            If (_Points.Count = 0 OrElse Closed = False) And InPolyline.ReConfirmClosed = False Then
                If _Points.Count > 0 Then
                    If EndPoint.Distance(InPolyline.StartPoint) <= MySet.MaxJoinClearance Then
                        ' Trims bulges to exactly one per segment before appending, so each
                        ' appended bulge lines up with its new segment.
                        If _Bulges.Count >= _Points.Count Then
                            For i = _Bulges.Count - 1 To _Points.Count - 1 Step -1
                                _Bulges.RemoveAt(i)
                            Next
                        End If
                        ' Appends InPolyline's points from index 1 and its bulges from index 0.
                        ' Example: this (0,0),(5,0) with [0] and InPolyline (5,0),(5,5),(0,5) with
                        ' [0, 0.3] give (0,0),(5,0),(5,5),(0,5) with [0, 0, 0.3].
                        For i = 0 To InPolyline.Points.Count - 2
                            _Points.Add(CType(InPolyline.Points(i + 1), xPoint))
                            _Bulges.Add(CDbl(InPolyline.Bulges(i)))
                        Next
                        If _SubPL.Count < 1 Then
                            _SubPL.Add(New xPolyline(Me))
                        End If
                        _SubPL.Add(InPolyline)
                        AddaPolylinetoMe = True
                    ElseIf EndPoint.Distance(InPolyline.EndPoint) <= MySet.MaxJoinClearance Then
                        ' Reversing InPolyline makes its matching end its start, which reduces
                        ' this case to the one above.
                        InPolyline.SetFX()
                        If _Bulges.Count >= _Points.Count Then
                            For i = _Bulges.Count - 1 To _Points.Count - 1 Step -1
                                _Bulges.RemoveAt(i)
                            Next
                        End If
                        For i = 0 To InPolyline.Points.Count - 2
                            _Points.Add(CType(InPolyline.Points(i + 1), xPoint))
                            _Bulges.Add(CDbl(InPolyline.Bulges(i)))
                        Next
                        If _SubPL.Count < 1 Then
                            _SubPL.Add(New xPolyline(Me))
                        End If
                        _SubPL.Add(InPolyline)
                        AddaPolylinetoMe = True
                    ElseIf StartPoint.Distance(InPolyline.StartPoint) <= MySet.MaxJoinClearance Then
                        ' Reversing this path turns its matching start into its end, and SetFX
                        ' also trims the extra bulges. After appending, the second SetFX restores
                        ' the original direction, so InPolyline ends up ahead of the old start,
                        ' traversed backwards.
                        SetFX()
                        For i = 0 To InPolyline.Points.Count - 2
                            _Points.Add(CType(InPolyline.Points(i + 1), xPoint))
                            _Bulges.Add(CDbl(InPolyline.Bulges(i)))
                        Next
                        SetFX()
                        If _SubPL.Count < 1 Then
                            _SubPL.Add(New xPolyline(Me))

                        End If
                        _SubPL.Add(InPolyline)
                        AddaPolylinetoMe = True
                    ElseIf StartPoint.Distance(InPolyline.EndPoint) <= MySet.MaxJoinClearance Then
                        ' Both paths are reversed so that InPolyline's end meets this path's
                        ' reversed end. The final reversal leaves the result starting at
                        ' InPolyline's start and running through it into this path.
                        SetFX()
                        InPolyline.SetFX()
                        For i = 0 To InPolyline.Points.Count - 2
                            _Points.Add(CType(InPolyline.Points(i + 1), xPoint))
                            _Bulges.Add(CDbl(InPolyline.Bulges(i)))
                        Next
                        SetFX()
                        If _SubPL.Count < 1 Then
                            _SubPL.Add(New xPolyline(Me))
                        End If
                        _SubPL.Add(InPolyline)
                        AddaPolylinetoMe = True
                    End If
                Else
                    ' An empty path takes over InPolyline's fields by reference: both now share
                    ' the same Points and Bulges lists, so edits to one show in the other. No copy
                    ' of the path is recorded first in this case.
                    Me.ID = InPolyline.ID
                    Me.Layer = InPolyline.Layer
                    Me.ShapeType = InPolyline.ShapeType
                    Me.Attribute = InPolyline.Attribute
                    Me.Note = InPolyline.Note
                    Me.Points = InPolyline.Points
                    Me.Bulges = InPolyline.Bulges
                    Me.Layer = InPolyline.Layer
                    Me.Closed = InPolyline.Closed
                    Me.Width = InPolyline.Width
                    _SubPL.Add(InPolyline)
                    AddaPolylinetoMe = True
                End If
            End If
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Rebuilds the arc of one bulged segment. Sita is the quarter angle Atan(|Bulge|), ChB is half
    ''' the chord, Hd = ChB * |Bulge| is the sagitta, and ChBJHd is the distance from the chord
    ''' midpoint to the centre. Example: Sp (0,0), Ep (10,0) and Bulge 0.5 give Sita ≈ 0.4636 and
    ''' Thete2 - Sita ≈ 0.6435, whose tan is 0.75. That yields ChBJHd = 3.75, Hd = 2.5, centre (5,
    ''' 3.75) and R = 6.25, the centre's distance to Sp.
    ''' </summary>
    Public Function SpandEptoArc(ByVal Sp As xPoint, ByVal Ep As xPoint, _
                                 ByVal Bulge As Double) As xArc
        Dim Sita As Double
        Dim Thete2 As Double
        Dim Faia As Double
        Dim TmpDis As Double
        Dim ChB As Double
        Dim Hd As Double
        Dim ChBJHd As Double

        ' Starts as a zero arc on this path's layer; Bulge = 0 returns it unchanged.
        SpandEptoArc = New xArc(0, 0, 0, 0, 0)
        SpandEptoArc.Layer = Me.Layer
        Dim TmpCp As New xPoint(0, 0, 0)
        Sita = Math.Atan(Math.Abs(Bulge))
        Thete2 = Math.PI / 2 - Sita
        Faia = Sp.GetAngle(Ep)
        TmpDis = Sp.Distance(Ep)
        ChB = TmpDis / 2
        Hd = ChB * Math.Abs(Bulge)
        TmpCp = New xPoint((Sp.X + Ep.X) / 2, (Sp.Y + Ep.Y) / 2, 0)
        ' A bulge above 1 is a major arc: the centre lies beyond the chord, on the side away from
        ' the bulge, and the radius is the sagitta minus that offset.
        If Bulge > 1 Then
            Thete2 = Sita - Thete2
            ChBJHd = Math.Tan(Thete2) * ChB
            SpandEptoArc.Cp = TmpCp.Polar(Faia - Math.PI / 2, ChBJHd)
            SpandEptoArc.R = Hd - ChBJHd
            SpandEptoArc.Sang = SpandEptoArc.Cp.GetAngle(Sp)
            SpandEptoArc.Eang = SpandEptoArc.Cp.GetAngle(Ep)

        ElseIf Bulge = 1 Then
            SpandEptoArc.Cp = New xPoint(TmpCp)
            SpandEptoArc.R = ChB
            SpandEptoArc.Sang = SpandEptoArc.Cp.GetAngle(Sp)
            SpandEptoArc.Eang = SpandEptoArc.Cp.GetAngle(Ep)

        ElseIf Bulge > 0 Then
            Thete2 = Thete2 - Sita
            ChBJHd = Math.Tan(Thete2) * ChB
            SpandEptoArc.Cp = TmpCp.Polar(Faia + Math.PI / 2, ChBJHd)
            SpandEptoArc.R = Hd + ChBJHd
            SpandEptoArc.Sang = SpandEptoArc.Cp.GetAngle(Sp)
            SpandEptoArc.Eang = SpandEptoArc.Cp.GetAngle(Ep)
        ElseIf Bulge = 0 Then
            Return SpandEptoArc
        ElseIf Bulge > -1 Then
            Thete2 = Thete2 - Sita
            ChBJHd = Math.Tan(Thete2) * ChB
            SpandEptoArc.Cp = TmpCp.Polar(Faia - Math.PI / 2, ChBJHd)
            SpandEptoArc.R = Hd + ChBJHd
            SpandEptoArc.Sang = SpandEptoArc.Cp.GetAngle(Ep)
            SpandEptoArc.Eang = SpandEptoArc.Cp.GetAngle(Sp)

        ElseIf Bulge = -1 Then
            SpandEptoArc.Cp = New xPoint(TmpCp)
            SpandEptoArc.R = ChB
            SpandEptoArc.Sang = SpandEptoArc.Cp.GetAngle(Ep)
            SpandEptoArc.Eang = SpandEptoArc.Cp.GetAngle(Sp)

        Else
            Thete2 = Sita - Thete2
            ChBJHd = Math.Tan(Thete2) * ChB
            SpandEptoArc.Cp = TmpCp.Polar(Faia + Math.PI / 2, ChBJHd)
            SpandEptoArc.R = Hd - ChBJHd

            SpandEptoArc.Sang = SpandEptoArc.Cp.GetAngle(Ep)
            SpandEptoArc.Eang = SpandEptoArc.Cp.GetAngle(Sp)
        End If
        SpandEptoArc.GetStartPoint()
        SpandEptoArc.GetEndPoint()
    End Function
    ''' <summary>
    ''' Flattens the path into points in path order: the first vertex, each straight segment's end,
    ''' and for each arc the samples xArc.GetMZX returns at this Finess. Samples are reversed when
    ''' their last one is nearer Sp than their first, so they run from Sp to Ep. The first sample is
    ''' skipped because it repeats the previous vertex. An empty path gives an empty list, and a
    ''' single point gives just that point.
    ''' </summary>
    Public Function GetMZX(Optional ByVal Finess As Double = 0.5) As ArrayList
        Dim TmpL, TmpA As ArrayList
        TmpA = New ArrayList
        TmpL = New ArrayList
        Dim TmpArc As xArc
        Try
            Dim Ic As Long = Points.Count - 1
            If Ic >= 0 Then
                TmpL.Add(Points(0))
                Dim i As Long
                For i = 0 To Ic - 1
                    Dim Sp As xPoint = Points(i)
                    Dim Ep As xPoint = Points(i + 1)
                    Dim Ablg As Double = Bulges(i)
                    If Ablg <> 0 Then
                        TmpArc = SpandEptoArc(Sp, Ep, Ablg)
                        TmpA = TmpArc.GetMZX(Finess)
                        Dim Ic1 As Long = TmpA.Count - 1
                        If Ic1 >= 0 Then
                            If Sp.Distance(TmpA(Ic1)) < Sp.Distance(TmpA(0)) Then
                                TmpA.Reverse()
                            End If
                            Dim k As Long
                            For k = 1 To Ic1
                                TmpL.Add(TmpA(k))
                            Next
                        End If
                    Else
                        TmpL.Add(Ep)
                    End If
                Next
            End If

        Catch ex As Exception
            ' Errors are shown to the user, and the points gathered so far are returned.
            MsgBox(ex.Message)
        End Try
        Return TmpL
    End Function
    ''' <summary>
    ''' Sums chord lengths for straight segments and xArc.Length for arcs. Example:
    ''' (0,0),(3,4),(3,10) with bulges [0, 0] gives 5 + 6 = 11. Fewer than two points give 0.
    ''' </summary>
    Public Function Length() As Double
        Dim Tmpa As xArc
        Length = 0
        For i As Long = 0 To _Points.Count - 2
            Dim SP As xPoint = _Points(i)
            Dim EP As xPoint = _Points(i + 1)
            Dim BUL As Double = _Bulges(i)
            If BUL = 0 Then
                Length = Length + SP.Distance(EP)
            Else
                Tmpa = SpandEptoArc(SP, EP, BUL)
                Length = Length + Tmpa.Length
            End If
        Next
    End Function
    ''' <summary>
    ''' Area of the outline flattened at fineness 0.25, passed to GetDbxArea as a closed ring. Needs
    ''' at least one point.
    ''' </summary>
    Public Function GetArea() As Double
        Dim TmpPL As New ArrayList
        Dim TmpM As xPoint()
        TmpPL = GetMZX(0.25)
        Dim Count00 As Long
        ' If the ends already coincide, the last sample is overwritten with the first so the ring
        ' closes exactly. Otherwise the array is one entry longer and repeats the first sample at
        ' the end, so an open square of 4 vertices yields a ring of 5 entries.
        If StartPoint.Distance(EndPoint) <= MySet.MaxJoinClearance Then
            ReDim TmpM(TmpPL.Count - 1)
            For Count00 = 0 To TmpPL.Count - 1
                TmpM(Count00) = TmpPL(Count00)
            Next

            TmpM(TmpPL.Count - 1) = TmpM(0)

        Else
            ReDim TmpM(TmpPL.Count)
            For Count00 = 0 To TmpPL.Count - 1
                TmpM(Count00) = TmpPL(Count00)
            Next
            TmpM(TmpPL.Count) = TmpM(0)
        End If


        GetArea = GetDbxArea(TmpM)
    End Function
    ''' <summary>
    ''' Finds the segment nearest Ap (the first one on ties) and returns tangent direction points
    ''' from GetSubSL, each 100 units from Ap along the path. The list has two entries when there
    ''' are at least two points, and none otherwise.
    ''' </summary>
    Public Function GetSl(ByVal Ap As xPoint) As ArrayList
        GetSl = New ArrayList
        Dim MinL As Double = 1.0E+200
        Dim MinI As Long
        If _Points.Count > 1 Then
            Dim i As Long
            For i = 0 To _Points.Count - 2
                Dim SP As xPoint = _Points(i)
                Dim EP As xPoint = _Points(i + 1)
                Dim BUL As Double = _Bulges(i)

                Dim TmpDis As Double
                If BUL = 0 Then
                    Dim TmpL As New xLine(SP, EP)
                    TmpDis = TmpL.GetPtoMeDis(Ap)
                Else
                    Dim TmpA As xArc
                    TmpA = SpandEptoArc(SP, EP, BUL)
                    TmpDis = TmpA.GetPtoMeDis(Ap)
                End If
                If TmpDis < MinL Then
                    MinL = TmpDis
                    MinI = i
                End If
            Next
            Dim SP2 As xPoint = _Points(MinI)
            Dim EP2 As xPoint = _Points(MinI + 1)
            Dim BUL2 As Double = Bulges(MinI)
            Dim Rp As xPoint = GetSubSL(SP2, EP2, BUL2, Ap)
            GetSl.Add(Rp)
            ' If Ap is within 0.05 of the segment's start, the second entry is the tangent of the
            ' segment before it, wrapping from the first segment to the last as if the path were
            ' closed. The result is ordered [leaving tangent, arriving tangent].
            If SP2.Distance(Ap) < 0.05 Then
                If MinI = 0 Then
                    MinI = _Points.Count - 2
                Else
                    MinI = MinI - 1
                End If
                SP2 = _Points(MinI)
                EP2 = _Points(MinI + 1)
                BUL2 = Bulges(MinI)

                GetSl.Add(GetSubSL(SP2, EP2, BUL2, Ap))
            ElseIf EP2.Distance(Ap) < 0.05 Then

                ' If Ap is at the segment's end, the next segment's tangent (wrapping to the
                ' first) is added and the list reversed, giving the same [leaving, arriving] order
                ' as above.
                If MinI = _Points.Count - 2 Then
                    MinI = 0
                Else
                    MinI = MinI + 1
                End If
                SP2 = _Points(MinI)
                EP2 = _Points(MinI + 1)
                BUL2 = Bulges(MinI)
                GetSl.Add(GetSubSL(SP2, EP2, BUL2, Ap))
                GetSl.Reverse()
            Else
                ' Away from both ends, the single tangent is returned twice, the second time as a
                ' copy.
                GetSl.Add(New xPoint(Rp))
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns a point 100 units from Ap along the travel direction at Ap. For a line this is the
    ''' Sp→Ep direction. For an arc it is the radial angle turned +90° for positive bulges and −90°
    ''' for negative ones. Ap must lie within 10 units of the piece (for an arc, its distance from
    ''' the centre must be within 10 of R); otherwise a message is shown and (0,0,0) comes back. The
    ''' four-argument GetSl has the same body.
    ''' </summary>
    Public Function GetSubSL(ByVal Sp As xPoint, ByVal Ep As xPoint, ByVal Bul As Double, ByVal Ap As xPoint) As xPoint
        GetSubSL = New xPoint(0, 0, 0)
        If Bul = 0 Then
            Dim newL As New xLine(0, 0, 0, 0)
            newL.Sp = New xPoint(Sp)
            newL.Ep = New xPoint(Ep)
            If newL.GetPtoMeDis(Ap) <= 10 Then
                Dim Thetal As Double = newL.GetAngle
                GetSubSL = Ap.Polar(Thetal, 100)
            Else
                MsgBox("点不在线上。")
            End If
        Else
            Dim TmpA As xArc
            TmpA = SpandEptoArc(Sp, Ep, Bul)

            Dim TMPP As xPoint = TmpA.Cp
            Dim TmpDis As Double
            TmpDis = TMPP.Distance(Ap)

            If Math.Abs(TmpDis - TmpA.R) <= 10 Then
                Dim Sita As Double
                Sita = TMPP.GetAngle(Ap)
                If Bul > 0 Then
                    GetSubSL = Ap.Polar(Sita + Math.PI / 2, 100)
                Else
                    GetSubSL = Ap.Polar(Sita - Math.PI / 2, 100)
                End If

            Else
                MsgBox("点不在线上。")
            End If
        End If
    End Function
    ''' <summary>
    ''' Reverses the travel direction in place. Bulges are first trimmed to one per segment, then
    ''' both lists are reversed and each bulge negated, since the same arc traversed backwards has
    ''' the opposite sign. Example: A,B,C with [0, 0.5] becomes C,B,A with [-0.5, 0].
    ''' </summary>
    Public Sub SetFX()
        Dim i As Long
        Dim TmpBs As New ArrayList
        Try
            If _Bulges.Count >= _Points.Count Then
                For i = _Bulges.Count - 1 To _Points.Count - 1 Step -1
                    _Bulges.RemoveAt(i)
                Next
            End If
            _Points.Reverse()
            _Bulges.Reverse()

            For i = 0 To _Bulges.Count - 1
                TmpBs.Add(CDbl(_Bulges(i)) * -1)
            Next
            _Bulges = TmpBs
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Flattens at fineness 5 and reverses only when the flattened path runs the other way: when it
    ''' is counterclockwise and B asks for clockwise, or clockwise and B asks for counterclockwise.
    ''' </summary>
    Public Sub SetClockwise(ByVal B As Boolean)
        Dim Tmpa As ArrayList = GetMZX(5)
        If B = Isconterclockwise(Tmpa) Then
            SetFX()
        End If
    End Sub

    ''' <summary>
    ''' Builds a VectorDraw vdPolyline with one vertex per point, each carrying the bulge of the
    ''' segment that starts there; the last vertex of an open path gets 0. The entity is added to
    ''' the active layout, and its Id is stored in ID and returned. No closed flag is set on the
    ''' entity, so closure shows only through a repeated end vertex like the one the Closed setter
    ''' appends. On an exception, the previous ID is returned.
    ''' </summary>
    Public Function DrawMe(ByRef DrawBox As vdControls.vdFramedControl) As Long
        Dim Pubp As xPoint
        Dim Pbul As Double
        Try

            Pubp = New xPoint(0, 0, 0)
            Dim Ppolyline As New vdPolyline
            Dim Pvertexes As New Vertexes
            Ppolyline.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
            Ppolyline.setDocumentDefaults()
            Dim i As Long
            For i = 0 To Points.Count - 1
                Pubp = Points(i)
                If i < Bulges.Count Then
                    Pbul = Bulges(i)
                Else
                    Pbul = 0
                End If
                Pvertexes.Add(Pubp.X, Pubp.Y, Pubp.Z, Pbul)
            Next
            Ppolyline.VertexList = Pvertexes
            Ppolyline.Layer = GetLayerByName(Layer, DrawBox)
            DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.AddItem(Ppolyline)
            ID = Ppolyline.Id
            Pvertexes.Dispose()
        Catch ex As Exception
        End Try
        Return ID

    End Function
    ''' <summary>
    ''' Same vertex building as DrawMe, but the entity goes into Block_Obj's entities. There is no
    ''' Try here, so exceptions reach the caller.
    ''' </summary>
    Public Function DrawToBlock(ByRef DrawBox As vdControls.vdFramedControl, _
                                ByRef Block_Obj As vdBlock) As Long
        Dim Pubp As xPoint
        Dim Pbul As Double
        Pubp = New xPoint(0, 0, 0)
        Dim Ppolyline As New vdPolyline
        Dim Pvertexes As New Vertexes
        Ppolyline.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
        Ppolyline.setDocumentDefaults()
        Dim i As Long
        For i = 0 To Points.Count - 1
            Pubp = Points(i)

            If i < Bulges.Count Then
                Pbul = Bulges(i)
            Else
                Pbul = 0
            End If
            Pvertexes.Add(Pubp.X, Pubp.Y, Pubp.Z, Pbul)
        Next
        Ppolyline.VertexList = Pvertexes
        Ppolyline.Layer = GetLayerByName(Layer, DrawBox)
        Block_Obj.Entities.AddItem(Ppolyline)
        ID = Ppolyline.Id
        Return ID
    End Function
    ''' <summary>
    ''' Shows the PolyLineSetting dialog with Img as its picture, or a blank 100×100 bitmap when Img
    ''' is Nothing. On OK it applies the first checked choice: close the path, move it to the MARKER
    ''' layer, or, for kerf, optionally reverse it and set KERFLEFT, KERFRIGHT or KERFOFF. Any
    ''' result other than OK closes the path.
    ''' </summary>
    Public Sub SetLoopOrKerf(ByVal Img As Image)
        If Img Is Nothing Then
            Img = New Bitmap(100, 100)
        End If
        Dim polyset As New PolyLineSetting
        polyset.Img = Img
        polyset.ShowDialog()
        If polyset.DialogResult = System.Windows.Forms.DialogResult.OK Then
            If polyset.SetClosed.Checked Then
                Me.Closed = True
            ElseIf polyset.SetMarker.Checked Then
                ' Layer names are upper-cased to match the literal tests in GetSplitPoints.
                Me.Layer = UCase("Marker")
            ElseIf polyset.SetKerf.Checked Then
                If polyset.Reverse.Checked Then
                    Me.SetFX()
                End If
                If polyset.KerfLeft.Checked Then
                    Me.Layer = UCase("KerfLeft")
                ElseIf polyset.KerfRight.Checked Then
                    Me.Layer = UCase("KerfRight")
                Else
                    Me.Layer = UCase("KerfOff")
                End If
            End If
        Else
            Me.Closed = True
        End If

    End Sub
    ''' <summary>
    ''' Returns a pair for each segment: its midpoint on the path, and a point 100 units further
    ''' along the chord direction. For an arc, the chord midpoint is pushed to the right of Sp→Ep by
    ''' chord·bulge/2, the signed sagitta. The tangent at an arc's midpoint is parallel to its
    ''' chord, so the chord direction serves for both kinds. Example: (0,0)→(10,0) with bulge 0.5
    ''' gives (5, −2.5) and (105, −2.5).
    ''' </summary>
    Public Function GetMidPsAndVectors() As ArrayList
        GetMidPsAndVectors = New ArrayList
        Dim SP, EP, MidP As xPoint
        Dim Bul As Double
        For i As Long = 0 To _Points.Count - 2
            SP = _Points(i)
            EP = _Points(i + 1)
            MidP = SP.Polar(SP.GetAngle(EP), SP.Distance(EP) / 2)
            Bul = _Bulges(i)
            If Bul <> 0 Then
                MidP = MidP.Polar(SP.GetAngle(EP) - Math.PI / 2, SP.Distance(EP) * Bul / 2)
            End If
            GetMidPsAndVectors.Add(MidP)
            GetMidPsAndVectors.Add(MidP.Polar(SP.GetAngle(EP), 100))
        Next
    End Function
    ''' <summary>
    ''' Two arrowhead strokes per segment, drawn from each segment midpoint on the HighLight layer
    ''' and returned as polylines. The stroke length Hw is the larger bounding-box side divided by
    ''' 20, but never below MySet.ArrowHeadSize; a 200 × 50 box gives 10 unless ArrowHeadSize is
    ''' larger. The strokes leave the midpoint at the direction angle plus and minus the fixed angle
    ''' below.
    ''' </summary>
    Public Function GetArrorhead() As ArrayList
        GetArrorhead = New ArrayList
        Dim TmpA As New ArrayList
        Dim Maxp As New xPoint(0, 0, 0)
        Dim Minp As New xPoint(0, 0, 0)
        Try


            GetMaxpAndMinp(Maxp, Minp)
            Dim Hi As Double = Math.Abs(Maxp.Y - Minp.Y)
            Dim Wid As Double = Math.Abs(Maxp.X - Minp.X)
            Dim Hw As Double = Math.Max(Math.Max(Hi, Wid) / 20, MySet.ArrowHeadSize)
            TmpA = GetMidPsAndVectors()
            Dim i As Integer
            ' TmpA holds midpoint/direction pairs, so the loop steps by 2.
            For i = 0 To TmpA.Count - 2 Step 2
                Dim Sp As xPoint = TmpA(i)
                Dim Ep As xPoint = TmpA(i + 1)
                Dim Tmpl As New xLine(0, 0, 0, 0)
                Tmpl.Sp = Sp
                Tmpl.Ep = Sp.Polar(Sp.GetAngle(Ep) + 2.670353755551324, Hw)
                Tmpl.Layer = "HighLight"
                GetArrorhead.Add(Tmpl.ToPolyline)
                Tmpl = New xLine(0, 0, 0, 0)
                Tmpl.Sp = Sp
                Tmpl.Ep = Sp.Polar(Sp.GetAngle(Ep) - 2.670353755551324, Hw)
                Tmpl.Layer = "HighLight"
                GetArrorhead.Add(Tmpl.ToPolyline)
            Next
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Gives one line per segment as "spX,spY,epX,epY,bulge", after a first entry holding the
    ''' upper-cased layer; Z is dropped. An empty path gives an empty list, and a single point gives
    ''' only the layer.
    ''' </summary>
    Public Property Part() As ArrayList
        Get


            Dim Tmpa As New ArrayList
            If _Points.Count > 0 Then
                Dim sp, ep As xPoint
                Dim Bul As Double
                Tmpa.Add(UCase(Me.Layer))
                For i As Long = 0 To _Points.Count - 2
                    sp = _Points(i)
                    ep = _Points(i + 1)
                    Bul = _Bulges(i)
                    Tmpa.Add(sp.X.ToString & "," & sp.Y.ToString & "," & ep.X.ToString & "," & ep.Y.ToString & "," & Bul.ToString)

                Next
            End If
            Return Tmpa
        End Get
        Set(ByVal Value As ArrayList)
            ' Needs the layer entry plus at least one segment record, and skips records that lack
            ' exactly five fields. Only the record at index 1 contributes its start point; each
            ' later record adds just its end point and bulge, so consecutive records are read as
            ' chaining end to start. Val yields 0 for fields that do not start with a number.
            If Value.Count > 1 Then
                Me.Layer = Value(0)
                _Points = New ArrayList
                _Bulges = New ArrayList
                Dim Tmps As String
                Dim Sp, Ep As xPoint
                Dim Bul As Double
                For i As Long = 1 To Value.Count - 1
                    Tmps = Value(i)
                    Dim Tmpa() As String = Split(Tmps, ",")
                    If Tmpa.Count = 5 Then
                        Sp = New xPoint(Val(Tmpa(0)), Val(Tmpa(1)), 0)
                        Ep = New xPoint(Val(Tmpa(2)), Val(Tmpa(3)), 0)
                        Bul = Val(Tmpa(4))
                        If i = 1 Then
                            _Points.Add(Sp)

                        End If
                        _Points.Add(Ep)
                        _Bulges.Add(Bul)
                    End If
                Next
            End If
        End Set
    End Property

    ''' <summary>
    ''' Calls Move on each stored xPoint and rebuilds the list from the same objects, so anything
    ''' sharing these points sees the change. Bulges are untouched.
    ''' </summary>
    Public Sub Move(ByRef Spoint As xPoint, ByRef Epoint As xPoint)
        Dim i As Long
        Dim TmpA As New ArrayList
        If _Points.Count > 0 Then
            Dim TmpJD As xPoint
            For i = 0 To _Points.Count - 1
                TmpJD = _Points(i)
                TmpJD.Move(Spoint, Epoint)
                TmpA.Add(TmpJD)
            Next
            _Points = TmpA
        End If
    End Sub
    ''' <summary>
    ''' Returns a rotated copy. The copy constructor carries over bulges, width and closed state,
    ''' and its points are replaced by the results of Rotation on this path's points. Bulges keep
    ''' their signs because rotation does not change the turning direction.
    ''' </summary>
    Public Function Rotation(ByRef Bp As xPoint, ByVal Ang As Double) As xPolyline
        Rotation = New xPolyline(Me)
        Dim i As Long
        Dim TmpA As New ArrayList
        If _Points.Count > 0 Then
            Dim TmpJD As xPoint
            For i = 0 To _Points.Count - 1
                TmpJD = _Points(i)
                TmpA.Add(TmpJD.Rotation(Bp, Ang))
            Next
            Rotation.Points = TmpA
        End If
    End Function
    ''' <summary>
    ''' Returns a mirrored copy. Each point is copied before SetMir is applied, so this path is
    ''' unchanged. Mirroring reverses the turning direction, so every bulge is negated to keep arcs
    ''' bulging toward the mirrored side.
    ''' </summary>
    Public Function SetMir(ByRef Bp As xPoint) As xPolyline
        SetMir = New xPolyline(Me)
        Dim i As Long
        Dim TmpA As New ArrayList
        Dim TmpC As New ArrayList
        If _Points.Count > 0 Then
            Dim TmpJD As xPoint

            For i = 0 To _Points.Count - 1
                TmpJD = New xPoint(CType(_Points(i), xPoint))
                TmpJD.SetMir(Bp)
                TmpA.Add(TmpJD)
            Next
        End If
        SetMir.Points = TmpA
        If _Bulges.Count > 0 Then
            For i = 0 To _Bulges.Count - 1
                TmpC.Add(_Bulges(i) * -1)
            Next
        End If
        SetMir.Bulges = TmpC
    End Function
    ''' <summary>
    ''' Computes the X/Y bounds of the path flattened at the default fineness, so arc bulges count,
    ''' not just vertices. Both outputs are replaced by new objects; with fewer than two samples,
    ''' both become (0,0,0). Z is not compared.
    ''' </summary>
    Public Sub GetMaxpAndMinp(ByRef Maxp As xPoint, ByRef Minp As xPoint)
        Dim i As Long
        Dim Tmpp As xPoint
        Dim Tmpa As ArrayList
        Try
            Tmpa = GetMZX()
            If Tmpa.Count > 1 Then
                Tmpp = Tmpa(0)
                Maxp = New xPoint(Tmpp)
                Minp = New xPoint(Maxp)
                For i = 1 To Tmpa.Count - 1
                    Tmpp = Tmpa(i)
                    Maxp.X = Math.Max(Maxp.X, Tmpp.X)
                    Maxp.Y = Math.Max(Maxp.Y, Tmpp.Y)
                    Minp.X = Math.Min(Minp.X, Tmpp.X)
                    Minp.Y = Math.Min(Minp.Y, Tmpp.Y)
                Next
            Else
                Maxp = New xPoint(0, 0, 0)
                Minp = New xPoint(Maxp)
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Splits the path into xLine and xArc pieces on this layer, stored in _SplitList and also
    ''' returned. Only polylines with two or more points are split. Missing bulges are padded with
    ''' 0 in _Bulges itself. Zero-length segments are left out, so piece indices need not match
    ''' segment indices.
    ''' </summary>
    Public Function BreakToArcsAndLines() As ArrayList
        _SplitList = New ArrayList
        If _Points.Count > 1 Then
            If _Bulges.Count < _Points.Count - 1 Then
                For i As Long = _Bulges.Count To _Points.Count - 2
                    _Bulges.Add(0.0)
                Next
            End If
            For i As Long = 0 To _Points.Count - 2
                ' Vertices are copied so the pieces do not share point objects with the path.
                Dim Sp As New xPoint(CType(_Points(i), xPoint))
                Dim Ep As New xPoint(CType(_Points(i + 1), xPoint))
                Dim Bul As Double = _Bulges(i)
                If Sp.Distance(Ep) > 0 Then
                    If Bul = 0 Then
                        Dim tmpl As New xLine(Sp, Ep)
                        tmpl.Layer = Me.Layer
                        _SplitList.Add(tmpl)
                    Else
                        Dim Tmpa As xArc = SpandEptoArc(Sp, Ep, Bul)
                        Tmpa.Layer = Me.Layer
                        _SplitList.Add(Tmpa)
                    End If
                End If
            Next
        End If
        Return _SplitList
    End Function
    ''' <summary>
    ''' Crossings of the segment Sp–Ep with each piece. A line piece's result is kept unless both of
    ''' its coordinates are at −1e200. The result is empty when there are fewer than two points.
    ''' </summary>
    Public Function Insetbyline(ByVal Sp As xPoint, ByVal Ep As xPoint) As ArrayList
        Dim TmpInters As New ArrayList
        Dim TmpP As New ArrayList
        BreakToArcsAndLines()
        Dim tmpl As New xLine(Sp, Ep)
        If _SplitList.Count > 0 Then
            Dim i As Long
            Dim tmps As xShape
            Dim TmpAline As xLine
            Dim TmpArc As xArc
            Dim TmpInter As xPoint
            For i = 0 To _SplitList.Count - 1
                tmps = _SplitList(i)
                ' Any piece whose ShapeType is not Line is treated as an arc.
                If UCase(tmps.ShapeType) = UCase("Line") Then
                    TmpAline = tmps
                    TmpInter = Inters(Sp, Ep, TmpAline.Sp, TmpAline.Ep, True)
                    If TmpInter.X > -1.0E+200 Or _
                    TmpInter.Y > -1.0E+200 Then
                        TmpInters.Add(TmpInter)
                    End If
                Else
                    TmpArc = tmps
                    TmpP = TmpArc.IntersAline(tmpl)
                    If TmpP.Count > 0 Then TmpInters.AddRange(TmpP)
                End If
            Next
        End If
        Return TmpInters
    End Function
    ''' <summary>
    ''' Returns a flat coordinate array x0, y0, x1, y1, … of length 2 × Points.Count; Z is dropped.
    ''' Three points give six entries, and an empty path gives {0, 0}.
    ''' </summary>
    Public Function PointsToArray() As Double()
        PointsToArray = New Double(0 To 1) {0, 0}
        If _Points.Count > 0 Then
            ReDim PointsToArray(0 To (_Points.Count - 1) * 2 + 1)
            Dim P As xPoint
            For i As Long = 0 To _Points.Count - 1
                P = _Points(i)
                PointsToArray(i * 2) = P.X
                PointsToArray(i * 2 + 1) = P.Y
            Next
        End If
    End Function
    ''' <summary>
    ''' Rebuilds the path to start at Ap, which must lie within 0.1 of a segment; the first such
    ''' segment is used. The segments after it follow, then the segments before it, and the leftover
    ''' piece We, from that segment's start to Ap, is joined at the end by AddaPolylinetoMe.
    ''' Example: square (0,0),(10,0),(10,10),(0,10),(0,0) with Ap = (5,0) gives
    ''' (5,0),(10,0),(10,10),(0,10),(0,0),(5,0) when MaxJoinClearance is below 5. This path itself
    ''' is not changed.
    ''' </summary>
    Public Function SetNewPath(ByVal Ap As xPoint) As xPolyline
        SetNewPath = New xPolyline
        Dim i As Long
        Dim ptm As New ArrayList
        Dim bulm As New ArrayList
        ' Index of the matched segment. The loops after the search copy the segments after it and
        ' then the segments before it.
        Dim ifebulgtoar As Long = -1
        Dim Tmpa As New ArrayList
        Dim Tmpb As New ArrayList
        Dim We As New xPolyline
        If _Points.Count > 1 Then
            Dim Sp As xPoint
            Dim Ep As xPoint

            Dim BUL As Double
            For i = 0 To _Points.Count - 2
                Sp = _Points(i)
                Ep = _Points(i + 1)
                BUL = _Bulges(i)
                If BUL = 0 Then
                    Dim Tmpl1 As New xLine(Sp, Ep)
                    ' Ap sits on this line, in one of three cases. At its start, the whole segment
                    ' leads the new path and nothing is left over. At its end, only Ep starts the
                    ' new path and the whole segment becomes the leftover. Otherwise the segment
                    ' is split at Ap: Ap→Ep leads and Sp→Ap is left over.
                    If Tmpl1.GetPtoMeDis(Ap) < 0.1 Then
                        ifebulgtoar = i

                        If Ap.Distance(Sp) < 0.1 Then
                            ptm.Add(Sp)
                            ptm.Add(Ep)
                            bulm.Add(0)
                        ElseIf Ap.Distance(Ep) < 0.1 Then
                            ptm.Add(Ep)
                            We = Tmpl1.ToPolyline
                        Else
                            ptm.Add(Ap)
                            ptm.Add(Ep)
                            bulm.Add(0)
                            Tmpa = New ArrayList
                            Tmpa.Add(Sp)
                            Tmpa.Add(New xPoint(Ap))
                            Tmpb = New ArrayList
                            Tmpb.Add(0)

                            We = New xPolyline
                            We.Points = Tmpa
                            We.Bulges = Tmpb
                        End If
                        Exit For
                    End If
                Else
                    Dim TmpA1 As xArc = SpandEptoArc(Sp, Ep, BUL)
                    ' The same three cases apply to an arc. When splitting, TmpArc is the Sp→Ap
                    ' part (the leftover) and TmpArc1 the Ap→Ep part. For a negative bulge,
                    ' SpandEptoArc stores Sang at Ep and Eang at Sp, so the split angle is written
                    ' to the other end and TmpArc1's bulge is negated to run from Ap to Ep.
                    If TmpA1.GetPtoMeDis(Ap) < 0.1 Then
                        ifebulgtoar = i
                        If Ap.Distance(Sp) < 0.1 Then
                            ptm.Add(Sp)
                            ptm.Add(Ep)
                            bulm.Add(BUL)
                        ElseIf Ap.Distance(Ep) < 0.1 Then
                            ptm.Add(Ep)
                            We = TmpA1.ToPolyline
                        Else
                            Dim TmpArc As New xArc(0, 0, 0, 0, 0)
                            TmpArc.Cp = TmpA1.Cp
                            TmpArc.R = TmpA1.R
                            Dim TmpArc1 As New xArc(0, 0, 0, 0, 0)
                            TmpArc1.Cp = New xPoint(TmpA1.Cp)
                            TmpArc1.R = TmpA1.R

                            If BUL > 0 Then
                                TmpArc.Sang = TmpA1.Sang
                                TmpArc.Eang = TmpArc.Cp.GetAngle(Ap)
                                TmpArc1.Sang = TmpArc.Eang
                                TmpArc1.Eang = TmpA1.Eang
                                ptm.Add(Ap)
                                ptm.Add(Ep)
                                bulm.Add(TmpArc1.GetBulge)
                            Else
                                TmpArc.Eang = TmpA1.Eang
                                TmpArc.Sang = TmpArc.Cp.GetAngle(Ap)
                                TmpArc1.Eang = TmpArc.Sang
                                TmpArc1.Sang = TmpA1.Sang
                                ptm.Add(Ap)
                                ptm.Add(Ep)
                                bulm.Add(TmpArc1.GetBulge * -1)
                            End If
                            We = TmpArc.ToPolyline
                        End If
                        Exit For
                    End If
                End If

            Next
            ' The segments after the matched one are copied in order, each adding its end point
            ' and bulge.
            If ifebulgtoar < _Points.Count - 2 Then
                For i = ifebulgtoar + 1 To _Points.Count - 2
                    Sp = _Points(i)
                    Ep = _Points(i + 1)
                    BUL = _Bulges(i)

                    ptm.Add(Ep)
                    bulm.Add(BUL)
                Next
            End If

            ' Then come the segments before it, so the new path wraps round to the matched
            ' segment's start.
            If ifebulgtoar > 0 Then
                For i = 0 To ifebulgtoar - 1
                    Sp = _Points(i)
                    Ep = _Points(i + 1)
                    BUL = _Bulges(i)

                    ptm.Add(Ep)
                    bulm.Add(BUL)
                Next

            End If

            SetNewPath = New xPolyline
            SetNewPath.Points = ptm
            SetNewPath.Bulges = bulm
            ' The leftover piece closes the loop back to Ap by end-point matching.
            If We.Points.Count > 0 Then
                SetNewPath.AddaPolylinetoMe(We)
            End If
        End If

    End Function
    ''' <summary>
    ''' Samples the path at about StepLen, with an integer code chosen by layer placed first. A
    ''' straight segment gets l = Len / StepLen even steps, clamped to 1..250. Conversion to Integer
    ''' rounds half to even, so 1.25 / 0.5 = 2.5 gives 2 steps of 0.625, and a 1000-unit line is
    ''' capped at 250 steps of 4. Each segment adds its points after its start, and the very first
    ''' start is added once.
    ''' </summary>
    Public Function GetSplitPoints(Optional ByVal StepLen As Double = 0.5) As ArrayList
        GetSplitPoints = New ArrayList
        If _Points.Count > 1 Then
            Dim i, j As Long
            For i = 0 To _Points.Count - 2
                Dim Sp As xPoint = _Points(i)
                Dim Ep As xPoint = _Points(i + 1)
                Dim BUL As Double = _Bulges(i)
                Dim Faia As Double = Sp.GetAngle(Ep)
                If BUL = 0 Then
                    Dim TmpL As Double = Sp.Distance(Ep)
                    Dim TmpK As Double = StepLen
                    Dim l As Integer = TmpL / TmpK
                    l = Math.Min(Math.Max(1, l), 250)

                    Dim Kd As Double = TmpL / l
                    If GetSplitPoints.Count = 0 Then
                        GetSplitPoints.Add(Sp)
                    End If
                    For j = 1 To l
                        Dim newp As xPoint = Sp.Polar(Faia, Kd * j)
                        GetSplitPoints.Add(newp)
                    Next
                Else
                    ' Arc length is the included angle from GetAllAngle times R. The count is
                    ' clamped to 2..250 and the angle stepped evenly. Positive bulges step forward
                    ' from Sang and negative ones backward from Eang; given how SpandEptoArc
                    ' assigns the angles, both begin at Sp and end at Ep.
                    Dim Tmpa As xArc = SpandEptoArc(Sp, Ep, BUL)
                    Faia = Tmpa.GetAllAngle
                    Dim TmpL As Double = Faia * Tmpa.R
                    Dim TmpK As Double = StepLen
                    Dim l As Integer = TmpL / TmpK
                    l = Math.Min(Math.Max(2, l), 250)
                    Dim Hdaj As Double = Faia / l
                    If GetSplitPoints.Count = 0 Then
                        GetSplitPoints.Add(Sp)
                    End If
                    If BUL > 0 Then
                        For j = 1 To l
                            Dim newp As xPoint = Tmpa.Cp.Polar(Tmpa.Sang + Hdaj * j, Tmpa.R)
                            GetSplitPoints.Add(newp)
                        Next
                    Else
                        For j = 1 To l
                            Dim newp As xPoint = Tmpa.Cp.Polar(Tmpa.Eang - Hdaj * j, Tmpa.R)
                            GetSplitPoints.Add(newp)
                        Next
                    End If

                End If
            Next
        End If
        ' The leading code is 5 on the three kerf layers, 4 on MARKER and 2 otherwise. The tests
        ' are case-sensitive and match the upper-case names SetLoopOrKerf assigns. A path with
        ' fewer than two points returns only this code.
        If Layer = "KERFLEFT" Or Layer = "KERFRIGHT" Or Layer = "KERFOFF" Then
            GetSplitPoints.Insert(0, 5)
        ElseIf Layer = "MARKER" Then
            GetSplitPoints.Insert(0, 4)
        Else
            GetSplitPoints.Insert(0, 2)
        End If

    End Function
    ''' <summary>
    ''' Builds a path offset by Dis. Each segment's ends are moved sideways by SpEpBulToOffset (to
    ''' the right of travel for positive Dis), and the moved segments are chained by Add2pBulToPsBs,
    ''' which resolves each corner. An arc whose centre lies on the offset side shrinks by |Dis| and
    ''' is left out unless its radius exceeds |Dis|. Dis = 0 returns a plain copy. On Error Resume
    ''' Next skips any failing statement and carries on.
    ''' </summary>
    Public Function Offset(Optional ByVal Dis As Double = 0) As xPolyline
        Dim TmpPList, TmpBList As ArrayList
        TmpPList = New ArrayList
        TmpBList = New ArrayList
        Dim Tmparc As xArc
        Dim Tmpbul As Double
        Dim bs() As Double
        Dim ps() As xPoint
        Dim TmpP As xPoint
        Dim TmpPS() As xPoint
        Offset = New xPolyline
        On Error Resume Next
        ' Zero-length arrays, so Add2pBulToPsBs's count check hands it the whole first segment it
        ' receives, even when segment 0 was left out.
        ReDim ps(-1)
        ReDim bs(-1)

        Closed = _Closed
        Dim n As Long = Points.Count - 1
        If n >= 0 Then
            Dim j As Long

            Dim newp As New xPolyline

            j = 0
            If Dis > 0 Then
                ' A bulge of 0 or more means a straight piece, or an arc centred on the left,
                ' whose radius grows under a positive offset, so it is always kept.
                If Bulges(0) = 0 Or Bulges(0) > 0 Then
                    ReDim ps(0 To 1)
                    ReDim bs(0 To 0)

                    TmpP = Points(0)
                    ps(0) = New xPoint(TmpP)

                    TmpP = Points(1)
                    ps(1) = New xPoint(TmpP)
                    bs(0) = Bulges(0)

                    ' ps and bs are passed ByRef, so the moved ends and the bulge land directly in
                    ' the result arrays.
                    SpEpBulToOffset(ps(0), ps(1), bs(0), Dis)
                Else
                    ' With a negative bulge the arc's radius shrinks by Dis, so it is kept only
                    ' while R > Dis.
                    Tmparc = SpandEptoArc(New xPoint(CType(Points(0), xPoint)), New xPoint(CType(Points(1), xPoint)), Bulges(0))
                    If Tmparc.R > Dis Then
                        ReDim ps(0 To 1)
                        ReDim bs(0 To 0)

                        TmpP = Points(0)
                        ps(0) = New xPoint(TmpP)

                        TmpP = Points(1)
                        ps(1) = New xPoint(TmpP)
                        bs(0) = Bulges(0)

                        SpEpBulToOffset(ps(0), ps(1), bs(0), Dis)
                    End If
                End If

                ' Each further segment is offset on its own and then joined to the result so far,
                ' which may move the result's last point to the corner.
                For j = 1 To n - 1
                    If Bulges(j) = 0 Or Bulges(j) > 0 Then
                        ReDim TmpPS(0 To 1)
                        TmpPS(0) = Points(j)
                        TmpPS(1) = Points(j + 1)
                        Tmpbul = Bulges(j)
                        SpEpBulToOffset(TmpPS(0), TmpPS(1), Tmpbul, Dis)
                        Add2pBulToPsBs(TmpPS, Tmpbul, _
                                       ps, bs, Dis)
                    Else
                        Tmparc = SpandEptoArc(New xPoint(CType(Points(j), xPoint)), New xPoint(CType(Points(j + 1), xPoint)), Bulges(j))
                        If Tmparc.R > Dis Then
                            ReDim TmpPS(0 To 1)
                            TmpPS(0) = Points(j)
                            TmpPS(1) = Points(j + 1)
                            Tmpbul = Bulges(j)
                            SpEpBulToOffset(TmpPS(0), TmpPS(1), Tmpbul, Dis)
                            Add2pBulToPsBs(TmpPS, Tmpbul, _
                                           ps, bs, Dis)
                        End If
                    End If
                Next

                ' For a closed path, the first offset segment is joined once more at the end so
                ' the closing corner is resolved like the others. The corner point, the following
                ' point and the bulge between them are then copied to the front (ps(0), ps(1),
                ' bs(0)), and the last point is dropped, so the result starts and ends at that
                ' corner.
                If Closed = True Then
                    ReDim TmpPS(0 To 1)
                    TmpPS(0) = ps(0)
                    TmpPS(1) = ps(1)
                    Tmpbul = bs(0)
                    Add2pBulToPsBs(TmpPS, Tmpbul, ps, bs, Dis)
                    Err.Clear()
                    n = UBound(ps)
                    ps(0) = ps(n - 1)
                    ps(1) = ps(n)
                    bs(0) = bs(n - 1)
                    ReDim Preserve ps(0 To n - 1), bs(0 To n - 2)
                End If
                TmpPList = New ArrayList
                TmpBList = New ArrayList
                For Each TmpP In ps
                    TmpPList.Add(TmpP)
                Next
                For Each Tmpbul In bs
                    TmpBList.Add(Tmpbul)
                Next
                newp.Points = TmpPList
                newp.Bulges = TmpBList

                newp.Layer = Me.Layer
                Offset = newp
                Offset.Closed = Closed
            ElseIf Dis < 0 Then
                ' Mirror of the positive branch. Pieces with a bulge of 0 or less are always kept.
                ' An arc with a positive bulge, centred on the left, shrinks under a negative
                ' offset and is kept only while R > -Dis.
                If Bulges(0) = 0 Or Bulges(0) < 0 Then
                    ReDim ps(0 To 1)
                    ReDim bs(0 To 0)

                    TmpP = Points(0)
                    ps(0) = New xPoint(TmpP)

                    TmpP = Points(1)
                    ps(1) = New xPoint(TmpP)
                    bs(0) = Bulges(0)

                    SpEpBulToOffset(ps(0), ps(1), bs(0), Dis)
                Else
                    Tmparc = SpandEptoArc(New xPoint(CType(Points(0), xPoint)), New xPoint(CType(Points(1), xPoint)), Bulges(0))
                    If Tmparc.R > -Dis Then
                        ReDim ps(0 To 1)
                        ReDim bs(0 To 0)

                        TmpP = Points(0)
                        ps(0) = New xPoint(TmpP)

                        TmpP = Points(1)
                        ps(1) = New xPoint(TmpP)
                        bs(0) = Bulges(0)

                        SpEpBulToOffset(ps(0), ps(1), bs(0), Dis)
                    End If
                End If

                For j = 1 To n - 1
                    If Bulges(j) <= 0 Then
                        ReDim TmpPS(0 To 1)
                        TmpPS(0) = Points(j)
                        TmpPS(1) = Points(j + 1)
                        Tmpbul = Bulges(j)
                        SpEpBulToOffset(TmpPS(0), TmpPS(1), Tmpbul, Dis)
                        Add2pBulToPsBs(TmpPS, Tmpbul, _
                                       ps, bs, Dis)
                    Else
                        Tmparc = SpandEptoArc(New xPoint(CType(Points(j), xPoint)), New xPoint(CType(Points(j + 1), xPoint)), Bulges(j))
                        If Tmparc.R > -Dis Then
                            ReDim TmpPS(0 To 1)
                            TmpPS(0) = Points(j)
                            TmpPS(1) = Points(j + 1)
                            Tmpbul = Bulges(j)
                            SpEpBulToOffset(TmpPS(0), TmpPS(1), Tmpbul, Dis)
                            Add2pBulToPsBs(TmpPS, Tmpbul, _
                                           ps, bs, Dis)
                        End If
                    End If
                Next

                If Closed = True Then
                    ReDim TmpPS(0 To 1)
                    TmpPS(0) = ps(0)
                    TmpPS(1) = ps(1)
                    Tmpbul = bs(0)
                    Add2pBulToPsBs(TmpPS, Tmpbul, ps, bs, Dis)
                    Err.Clear()
                    n = UBound(ps)
                    ps(0) = ps(n - 1)
                    ps(1) = ps(n)
                    bs(0) = bs(n - 1)
                    ReDim Preserve ps(0 To n - 1), bs(0 To n - 2)
                End If
                TmpPList = New ArrayList
                TmpBList = New ArrayList
                For Each TmpP In ps
                    TmpPList.Add(TmpP)
                Next
                For Each Tmpbul In bs
                    TmpBList.Add(Tmpbul)
                Next
                newp.Points = TmpPList
                newp.Bulges = TmpBList

                newp.Layer = Me.Layer
                Offset = newp
                Offset.Closed = Closed

            ElseIf Dis = 0 Then
                ' Dis = 0 returns a copy made by the copy constructor.
                Offset = New xPolyline(Me)
            End If
        End If
    End Function
    ''' <summary>
    ''' Joins one offset segment (Inps with bulge InBul) onto the arrays LastPs/LastBs built so far.
    ''' The corner between it and the previous segment is resolved by the turn angle Dangle between
    ''' their tangents. Depending on which band Dangle falls in, the pieces are chained, met at the
    ''' intersection of the pieces or their extensions, or bridged by an arc. The arrays are resized
    ''' with ReDim Preserve and passed ByRef, so callers see the new lengths.
    ''' </summary>
    Public Sub Add2pBulToPsBs(ByRef Inps() As xPoint, ByRef InBul As Double, _
                              ByRef LastPs() As xPoint, ByRef LastBs() As Double, _
                              ByVal Dis As Double)
        Dim AAngle As Double
        Dim AAngle1 As Double
        Dim Dangle As Double
        Dim ipoint As New xPoint(0, 0, 0)
        Dim TmpA As New ArrayList
        Dim intara As Long
        Dim Tmparc As New xArc(0, 0, 0, 0, 0)
        Dim LastArc As xArc
        Dim TmpPs() As xPoint
        On Error Resume Next
        Dim Lastn As Long = LastPs.Count - 1

        ' With fewer than two points built so far, the segment simply becomes the result; the
        ' array is taken by reference.
        If Lastn < 1 Then
            Err.Clear()
            LastPs = Inps
            ReDim LastBs(0 To 0)
            LastBs(0) = InBul
            Exit Sub
        End If

        Dim TmpCir As xCircle
        Dim LastCir As xCircle
        Dim TmpLine As xLine
        Dim Bpfirst, Bpsec As xPoint
        Dim BBul As Double
        Bpfirst = New xPoint(LastPs(Lastn - 1))
        Bpsec = New xPoint(LastPs(Lastn))
        BBul = LastBs(Lastn - 1)
        ' Pieces that already meet (gap of at most |Dis|/100) just chain: the new end point and
        ' bulge are appended.
        If Bpsec.Distance(Inps(0)) <= Math.Abs(Dis / 100) Then
            ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)
            LastPs(Lastn + 1) = New xPoint(Inps(1))
            LastBs(Lastn) = InBul

            Exit Sub
        End If
        ' AAngle is the travel direction leaving the previous piece at its end, and AAngle1 the
        ' direction entering the new piece at its start. Their difference, normalised by
        ' SetAngtoPi2, is the turn Dangle in radians.
        Dim TmpP As xPoint
        TmpP = GetSl(Bpfirst, Bpsec, BBul, Bpsec)
        AAngle = Bpsec.GetAngle(TmpP)
        TmpP = GetSl(Inps(0), Inps(1), InBul, Inps(0))
        AAngle1 = Inps(0).GetAngle(TmpP)
        Dangle = SetAngtoPi2(AAngle1 - AAngle)
        ' Dis > 0 bands: [-0.02, 0.02) and [6.263…, 6.303…) are near-tangent; (0.02, 2.356…) and
        ' (π, 6.263…) meet at an intersection; [2.356…, π] gets a rounding arc.
        If Dis > 0 Then
            If Dangle >= -0.02 And _
               Dangle < 0.02 Then

                ' Near-tangent: a gap of up to 1 unit is closed by appending only the new end. A
                ' larger gap gets a straight bridge (bulge 0) to the new start, followed by the
                ' segment.
                If Bpsec.Distance(Inps(0)) <= 1 Then
                    ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)
                    LastPs(Lastn + 1) = Inps(1)
                    LastBs(Lastn) = InBul
                Else
                    ReDim Preserve LastPs(0 To Lastn + 2), LastBs(0 To Lastn + 1)
                    LastPs(Lastn + 1) = Inps(0)
                    LastPs(Lastn + 2) = Inps(1)
                    LastBs(Lastn) = 0
                    LastBs(Lastn + 1) = InBul
                End If
                Exit Sub
            End If
            If Dangle > 0.02 And _
               Dangle < 2.356194490192345 Then
                ' Previous piece straight. With a straight new piece too, the two are extended to
                ' meet: the previous end is replaced by their intersection, and the new end is
                ' appended. If there is no intersection, a message is shown and the arrays stay as
                ' they were.
                If LastBs(Lastn - 1) = 0 Then
                    Dim newl As New xLine(0, 0, 0, 0)
                    newl.Sp = Bpfirst
                    newl.Ep = Bpsec

                    If InBul = 0 Then
                        Dim newl1 As New xLine(0, 0, 0, 0)
                        newl1.Sp = Inps(0)
                        newl1.Ep = Inps(1)
                        ipoint = newl.GetIntersPoint(newl1, False)
                        If ipoint.X > -1.0E+200 Or _
                           ipoint.Y > -1.0E+200 Then

                            ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)

                            LastPs(Lastn) = New xPoint(ipoint)
                            LastPs(Lastn + 1) = Inps(1)
                            LastBs(Lastn) = InBul
                        Else
                            MsgBox("两线没有交点，多义线偏移出错！")
                        End If

                    Else
                        ' Straight then arc: the new arc's full circle is intersected with the
                        ' previous line extended by 20·|Dis| at both ends. The candidate nearest
                        ' the current corner becomes the new corner.
                        Tmparc = New xArc(0, 0, 0, 0, 0)
                        Tmparc = SpandEptoArc(Inps(0), Inps(1), InBul)

                        TmpCir = New xCircle(0, 0, 0)
                        TmpCir.Cp = Tmparc.Cp
                        TmpCir.R = Tmparc.R

                        TmpA = TmpCir.IntersAline(newl.ContinuationFromAp("s", Math.Abs(Dis * 20)).ContinuationFromAp("e", Math.Abs(Dis * 20)))

                        ReDim TmpPs(0 To TmpA.Count - 1)
                        If TmpA.Count > 0 Then
                            For intara = 0 To TmpA.Count - 1
                                TmpPs(intara) = TmpA(intara)
                            Next
                        End If

                        intara = TmpPs.Count - 1
                        ' No intersection: a gap below |Dis|/10 is closed by moving the previous
                        ' end onto the new start; otherwise a straight bridge is inserted.
                        If intara < 0 Then

                            If LastPs(Lastn).Distance(Inps(0)) < Math.Abs(Dis / 10) Then

                                ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)
                                LastPs(Lastn) = Inps(0)
                                LastPs(Lastn + 1) = Inps(1)
                                LastBs(Lastn) = InBul
                            Else
                                ReDim Preserve LastPs(0 To Lastn + 2), LastBs(0 To Lastn + 1)
                                LastPs(Lastn + 1) = Inps(0)
                                LastPs(Lastn + 2) = Inps(1)
                                LastBs(Lastn) = 0
                                LastBs(Lastn + 1) = InBul
                            End If

                        Else

                            ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)

                            LastPs(Lastn) = _
                            GetPsToApMinDisP(TmpPs, LastPs(Lastn))

                            LastPs(Lastn + 1) = Inps(1)

                            ' The new arc is trimmed at the corner and its bulge recomputed from
                            ' the changed angle, with the sign taken from InBul. For a positive
                            ' bulge the path's start of the arc is Sang; for a negative one,
                            ' SpandEptoArc put it in Eang.
                            If InBul > 0 Then
                                Tmparc.Sang = _
                                Tmparc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn) = Math.Abs(Tmparc.GetBulge)
                            Else
                                Tmparc.Eang = _
                                Tmparc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn) = Math.Abs(Tmparc.GetBulge) * -1
                            End If

                        End If


                    End If

                Else
                    ' Previous piece is an arc: its circle is used for the intersection, and its
                    ' own bulge is rewritten after trimming.
                    LastArc = SpandEptoArc(Bpfirst, Bpsec, LastBs(Lastn - 1))

                    LastCir = New xCircle(0, 0, 0)
                    LastCir.Cp = LastArc.Cp
                    LastCir.R = LastArc.R

                    If InBul = 0 Then

                        TmpLine = New xLine(0, 0, 0, 0)

                        TmpLine.Sp = Inps(0)
                        TmpLine.Ep = Inps(1)

                        ' Arc then straight: the previous circle is intersected with the new line
                        ' extended at both ends. The candidate nearest the new segment's end
                        ' becomes the corner.
                        TmpA = LastCir.IntersAline(TmpLine.ContinuationFromAp("s", Math.Abs(Dis * 20)).ContinuationFromAp("e", Math.Abs(Dis * 20)))

                        ReDim TmpPs(0 To TmpA.Count - 1)
                        If TmpA.Count > 0 Then
                            For intara = 0 To TmpA.Count - 1
                                TmpPs(intara) = TmpA(intara)
                            Next
                        End If

                        intara = TmpPs.Count - 1
                        If intara < 0 Then

                            If LastPs(Lastn).Distance(Inps(0)) < Math.Abs(Dis / 10) Then
                                ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)
                                LastPs(Lastn) = Inps(0)
                                LastPs(Lastn + 1) = Inps(1)
                                LastBs(Lastn) = InBul
                            Else
                                ReDim Preserve LastPs(0 To Lastn + 2), LastBs(0 To Lastn + 1)
                                LastPs(Lastn + 1) = Inps(0)
                                LastPs(Lastn + 2) = Inps(1)
                                LastBs(Lastn) = 0
                                LastBs(Lastn + 1) = InBul
                            End If
                        Else

                            ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)

                            LastPs(Lastn) = _
                            GetPsToApMinDisP(TmpPs, Inps(1))

                            LastPs(Lastn + 1) = Inps(1)

                            LastBs(Lastn) = InBul

                            ' The path's end of the previous arc is Eang for a positive bulge and
                            ' Sang for a negative one, so that angle moves to the corner and the
                            ' bulge is recomputed.
                            If LastBs(Lastn - 1) > 0 Then
                                LastArc.Eang = _
                                LastArc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn - 1) = Math.Abs(LastArc.GetBulge)
                            Else
                                LastArc.Sang = _
                                LastArc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn - 1) = _
                                Math.Abs(LastArc.GetBulge) * -1
                            End If

                        End If


                    Else
                        Tmparc = SpandEptoArc(Inps(0), Inps(1), InBul)

                        TmpCir = New xCircle(0, 0, 0)
                        TmpCir.Cp = Tmparc.Cp
                        TmpCir.R = Tmparc.R

                        ' Arc then arc: the two circles are intersected, the candidate nearest the
                        ' new segment's start becomes the corner, and both arcs are trimmed to it.
                        TmpA = LastCir.IntersAcircle(TmpCir)

                        ReDim TmpPs(0 To TmpA.Count - 1)
                        If TmpA.Count > 0 Then
                            For intara = 0 To TmpA.Count - 1
                                TmpPs(intara) = TmpA(intara)
                            Next
                        End If
                        Err.Clear()
                        intara = TmpPs.Count - 1
                        If intara < 0 Then

                            If LastPs(Lastn).Distance(Inps(0)) < Math.Abs(Dis / 10) Then
                                ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)
                                LastPs(Lastn) = Inps(0)
                                LastPs(Lastn + 1) = Inps(1)
                                LastBs(Lastn) = InBul
                            Else
                                ReDim Preserve LastPs(0 To Lastn + 2), LastBs(0 To Lastn + 1)
                                LastPs(Lastn + 1) = Inps(0)
                                LastPs(Lastn + 2) = Inps(1)
                                LastBs(Lastn) = 0
                                LastBs(Lastn + 1) = InBul
                            End If
                        Else

                            ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)

                            LastPs(Lastn) = _
                            GetPsToApMinDisP(TmpPs, Inps(0))

                            LastPs(Lastn + 1) = Inps(1)

                            If LastBs(Lastn - 1) > 0 Then
                                LastArc.Eang = _
                                LastArc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn - 1) = LastArc.GetBulge
                            Else
                                LastArc.Sang = _
                                LastArc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn - 1) = _
                                Math.Abs(LastArc.GetBulge) * -1
                            End If
                            If InBul > 0 Then
                                Tmparc.Sang = _
                                Tmparc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn) = Tmparc.GetBulge

                            Else
                                Tmparc.Eang = _
                                Tmparc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn) = Math.Abs(Tmparc.GetBulge) * -1
                            End If

                        End If

                    End If
                End If
            End If
            ' Large turn: a rounding arc bridges the previous end to the new start with bulge
            ' Tan(Dangle / 4), the bulge of an arc spanning Dangle radians. Dangle = 3 gives about
            ' 0.9316, and Dangle = π gives 1, a half circle.
            If Dangle >= 2.356194490192345 And _
                Dangle <= Math.PI Then
                ReDim Preserve LastPs(0 To Lastn + 2), LastBs(0 To Lastn + 1)
                LastPs(Lastn + 1) = Inps(0)
                LastPs(Lastn + 2) = Inps(1)
                LastBs(Lastn) = Math.Tan(Dangle / 4)

                LastBs(Lastn + 1) = InBul
                Exit Sub
            End If
            ' Second intersection band, handled with the same steps as the (0.02, 2.356…) band
            ' above.
            If Dangle > Math.PI And _
               Dangle < 6.263185307179587 Then
                If LastBs(Lastn - 1) = 0 Then
                    Dim newl As New xLine(0, 0, 0, 0)
                    newl.Sp = Bpfirst
                    newl.Ep = Bpsec

                    If InBul = 0 Then
                        Dim newl1 As New xLine(0, 0, 0, 0)
                        newl1.Sp = Inps(0)
                        newl1.Ep = Inps(1)
                        ipoint = newl.GetIntersPoint(newl1, False)
                        If ipoint.X > -1.0E+200 Or _
                           ipoint.Y > -1.0E+200 Then
                            ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)
                            LastPs(Lastn) = New xPoint(ipoint)
                            LastPs(Lastn + 1) = Inps(1)
                            LastBs(Lastn) = InBul
                        Else
                            MsgBox("两线没有交点，多义线偏移出错！")
                        End If

                    Else
                        Tmparc = New xArc(0, 0, 0, 0, 0)
                        Tmparc = SpandEptoArc(Inps(0), Inps(1), InBul)

                        TmpCir = New xCircle(0, 0, 0)
                        TmpCir.Cp = Tmparc.Cp
                        TmpCir.R = Tmparc.R

                        TmpA = TmpCir.IntersAline(newl.ContinuationFromAp("s", Math.Abs(Dis * 20)).ContinuationFromAp("e", Math.Abs(Dis * 20)))

                        ReDim TmpPs(0 To TmpA.Count - 1)
                        If TmpA.Count > 0 Then
                            For intara = 0 To TmpA.Count - 1
                                TmpPs(intara) = TmpA(intara)
                            Next
                        End If
                        Err.Clear()
                        intara = TmpPs.Count - 1
                        If intara < 0 Then

                            If LastPs(Lastn).Distance(Inps(0)) < Math.Abs(Dis / 10) Then
                                ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)
                                LastPs(Lastn) = Inps(0)
                                LastPs(Lastn + 1) = Inps(1)
                                LastBs(Lastn) = InBul
                            Else
                                ReDim Preserve LastPs(0 To Lastn + 2), LastBs(0 To Lastn + 1)
                                LastPs(Lastn + 1) = Inps(0)
                                LastPs(Lastn + 2) = Inps(1)
                                LastBs(Lastn) = 0
                                LastBs(Lastn + 1) = InBul
                            End If
                        Else

                            ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)

                            LastPs(Lastn) = _
                            GetPsToApMinDisP(TmpPs, LastPs(Lastn))

                            LastPs(Lastn + 1) = Inps(1)
                            If InBul > 0 Then
                                Tmparc.Sang = _
                                Tmparc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn) = Math.Abs(Tmparc.GetBulge)
                            Else
                                Tmparc.Eang = _
                                Tmparc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn) = Math.Abs(Tmparc.GetBulge) * -1
                            End If

                        End If


                    End If

                Else
                    LastArc = SpandEptoArc(Bpfirst, Bpsec, LastBs(Lastn - 1))


                    LastCir = New xCircle(0, 0, 0)
                    LastCir.Cp = LastArc.Cp
                    LastCir.R = LastArc.R

                    If InBul = 0 Then

                        TmpLine = New xLine(0, 0, 0, 0)

                        TmpLine.Sp = Inps(0)
                        TmpLine.Ep = Inps(1)

                        TmpA = LastCir.IntersAline(TmpLine.ContinuationFromAp("s", Math.Abs(Dis * 20)).ContinuationFromAp("e", Math.Abs(Dis * 20)))

                        ReDim TmpPs(0 To TmpA.Count - 1)
                        If TmpA.Count > 0 Then
                            For intara = 0 To TmpA.Count - 1
                                TmpPs(intara) = TmpA(intara)
                            Next
                        End If
                        Err.Clear()
                        intara = TmpPs.Count - 1
                        If intara < 0 Then

                            If LastPs(Lastn).Distance(Inps(0)) < Math.Abs(Dis / 10) Then
                                ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)
                                LastPs(Lastn) = Inps(0)
                                LastPs(Lastn + 1) = Inps(1)
                                LastBs(Lastn) = InBul
                            Else
                                ReDim Preserve LastPs(0 To Lastn + 2), LastBs(0 To Lastn + 1)
                                LastPs(Lastn + 1) = Inps(0)
                                LastPs(Lastn + 2) = Inps(1)
                                LastBs(Lastn) = 0
                                LastBs(Lastn + 1) = InBul
                            End If
                        Else

                            ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)

                            LastPs(Lastn) = _
                            GetPsToApMinDisP(TmpPs, Inps(1))
                            LastPs(Lastn + 1) = Inps(1)

                            LastBs(Lastn) = InBul
                            If LastBs(Lastn - 1) > 0 Then
                                LastArc.Eang = _
                                LastArc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn - 1) = Math.Abs(LastArc.GetBulge)
                            Else
                                LastArc.Sang = _
                                LastArc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn - 1) = _
                                Math.Abs(LastArc.GetBulge) * -1
                            End If

                        End If


                    Else
                        Tmparc = SpandEptoArc(Inps(0), Inps(1), InBul)


                        TmpCir = New xCircle(0, 0, 0)
                        TmpCir.Cp = Tmparc.Cp
                        TmpCir.R = Tmparc.R

                        TmpA = LastCir.IntersAcircle(TmpCir)

                        ReDim TmpPs(0 To TmpA.Count - 1)
                        If TmpA.Count > 0 Then
                            For intara = 0 To TmpA.Count - 1
                                TmpPs(intara) = TmpA(intara)
                            Next
                        End If
                        Err.Clear()
                        intara = TmpPs.Count - 1
                        If intara < 0 Then

                            If LastPs(Lastn).Distance(Inps(0)) < Math.Abs(Dis / 10) Then
                                ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)
                                LastPs(Lastn) = Inps(0)
                                LastPs(Lastn + 1) = Inps(1)
                                LastBs(Lastn) = InBul
                            Else
                                ReDim Preserve LastPs(0 To Lastn + 2), LastBs(0 To Lastn + 1)
                                LastPs(Lastn + 1) = Inps(0)
                                LastPs(Lastn + 2) = Inps(1)
                                LastBs(Lastn) = 0
                                LastBs(Lastn + 1) = InBul
                            End If
                        Else

                            ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)

                            LastPs(Lastn) = _
                            GetPsToApMinDisP(TmpPs, Inps(0))
                            LastPs(Lastn) = _
                            GetPsToApMinDisP(TmpPs, Inps(0))


                            LastPs(Lastn + 1) = Inps(1)

                            If LastBs(Lastn - 1) > 0 Then
                                LastArc.Eang = _
                                LastArc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn - 1) = LastArc.GetBulge
                            Else
                                LastArc.Sang = _
                                LastArc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn - 1) = _
                                Math.Abs(LastArc.GetBulge) * -1
                            End If
                            If InBul > 0 Then
                                Tmparc.Sang = _
                                Tmparc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn) = Tmparc.GetBulge

                            Else
                                Tmparc.Eang = _
                                Tmparc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn) = Math.Abs(Tmparc.GetBulge) * -1
                            End If
                        End If
                    End If
                End If
            End If
            ' A turn just short of a full circle counts as near-tangent and is handled like the
            ' first band.
            If Dangle >= 6.263185307179587 And _
               Dangle < 6.303185307179586 Then
                If Bpsec.Distance(Inps(0)) <= 1 Then
                    ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)
                    LastPs(Lastn + 1) = Inps(1)
                    LastBs(Lastn) = InBul
                Else
                    ReDim Preserve LastPs(0 To Lastn + 2), LastBs(0 To Lastn + 1)
                    LastPs(Lastn + 1) = Inps(0)
                    LastPs(Lastn + 2) = Inps(1)
                    LastBs(Lastn) = 0
                    LastBs(Lastn + 1) = InBul
                End If
                Exit Sub
            End If
        Else
            ' Dis < 0 uses wider near-tangent bands of ±0.025 and moves the rounding band to
            ' [3.1315…, 3.9269…], with the bridge's bulge negated.
            If Dangle >= -0.025 And _
              Dangle < 0.025 Then
                If Bpsec.Distance(Inps(0)) <= 1 Then
                    ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)
                    LastPs(Lastn + 1) = Inps(1)
                    LastBs(Lastn) = InBul
                Else
                    ReDim Preserve LastPs(0 To Lastn + 2), LastBs(0 To Lastn + 1)
                    LastPs(Lastn + 1) = Inps(0)
                    LastPs(Lastn + 2) = Inps(1)
                    LastBs(Lastn) = 0
                    LastBs(Lastn + 1) = InBul
                End If
                Exit Sub
            End If
            ' Intersection corner for Dis < 0, with the same steps as the Dis > 0 intersection
            ' bands.
            If Dangle >= 0.025 And _
               Dangle < 3.1315926535897933 Then
                If LastBs(Lastn - 1) = 0 Then
                    Dim newl As New xLine(0, 0, 0, 0)
                    newl.Sp = Bpfirst
                    newl.Ep = Bpsec

                    If InBul = 0 Then
                        Dim newl1 As New xLine(0, 0, 0, 0)
                        newl1.Sp = Inps(0)
                        newl1.Ep = Inps(1)
                        ipoint = newl.GetIntersPoint(newl1, False)
                        If ipoint.X > -1.0E+200 Or _
                           ipoint.Y > -1.0E+200 Then

                            ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)
                            LastPs(Lastn) = New xPoint(ipoint)
                            LastPs(Lastn + 1) = Inps(1)
                            LastBs(Lastn) = InBul
                        Else
                            MsgBox("两线没有交点，多义线偏移出错！")
                        End If

                    Else
                        Tmparc = New xArc(0, 0, 0, 0, 0)
                        Tmparc = SpandEptoArc(Inps(0), Inps(1), InBul)


                        TmpCir = New xCircle(0, 0, 0)
                        TmpCir.Cp = New xPoint(Tmparc.Cp)
                        TmpCir.R = Tmparc.R

                        TmpA = TmpCir.IntersAline(newl.ContinuationFromAp("s", Math.Abs(Dis * 20)).ContinuationFromAp("e", Math.Abs(Dis * 20)))

                        ReDim TmpPs(0 To TmpA.Count - 1)
                        If TmpA.Count > 0 Then
                            For intara = 0 To TmpA.Count - 1
                                TmpPs(intara) = TmpA(intara)
                            Next
                        End If
                        Err.Clear()
                        intara = TmpPs.Count - 1
                        If intara < 0 Then

                            If LastPs(Lastn).Distance(Inps(0)) < Math.Abs(Dis / 10) Then
                                ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)
                                LastPs(Lastn) = Inps(0)
                                LastPs(Lastn + 1) = Inps(1)
                                LastBs(Lastn) = InBul
                            Else
                                ReDim Preserve LastPs(0 To Lastn + 2), LastBs(0 To Lastn + 1)
                                LastPs(Lastn + 1) = Inps(0)
                                LastPs(Lastn + 2) = Inps(1)
                                LastBs(Lastn) = 0
                                LastBs(Lastn + 1) = InBul
                            End If
                        Else

                            ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)


                            LastPs(Lastn) = _
                            GetPsToApMinDisP(TmpPs, LastPs(Lastn))

                            LastPs(Lastn + 1) = Inps(1)
                            If InBul > 0 Then
                                Tmparc.Sang = _
                                Tmparc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn) = Math.Abs(Tmparc.GetBulge)
                            Else
                                Tmparc.Eang = _
                                Tmparc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn) = Math.Abs(Tmparc.GetBulge) * -1
                            End If

                        End If

                    End If

                Else
                    LastArc = SpandEptoArc(Bpfirst, Bpsec, LastBs(Lastn - 1))


                    LastCir = New xCircle(0, 0, 0)
                    LastCir.Cp = LastArc.Cp
                    LastCir.R = LastArc.R

                    If InBul = 0 Then

                        TmpLine = New xLine(0, 0, 0, 0)

                        TmpLine.Sp = Inps(0)
                        TmpLine.Ep = Inps(1)

                        TmpA = LastCir.IntersAline(TmpLine.ContinuationFromAp("s", Math.Abs(Dis * 20)).ContinuationFromAp("e", Math.Abs(Dis * 20)))

                        ReDim TmpPs(0 To TmpA.Count - 1)
                        If TmpA.Count > 0 Then
                            For intara = 0 To TmpA.Count - 1
                                TmpPs(intara) = TmpA(intara)
                            Next
                        End If
                        intara = TmpPs.Count - 1
                        If intara < 0 Then
                            If LastPs(Lastn).Distance(Inps(0)) < Math.Abs(Dis / 10) Then
                                ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)
                                LastPs(Lastn) = Inps(0)
                                LastPs(Lastn + 1) = Inps(1)
                                LastBs(Lastn) = InBul
                            Else
                                ReDim Preserve LastPs(0 To Lastn + 2), LastBs(0 To Lastn + 1)
                                LastPs(Lastn + 1) = Inps(0)
                                LastPs(Lastn + 2) = Inps(1)
                                LastBs(Lastn) = 0
                                LastBs(Lastn + 1) = InBul

                            End If
                        Else
                            ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)

                            LastPs(Lastn) = _
                            GetPsToApMinDisP(TmpPs, Inps(1))
                            LastPs(Lastn + 1) = Inps(1)

                            LastBs(Lastn) = InBul
                            If LastBs(Lastn - 1) > 0 Then
                                LastArc.Eang = _
                                LastArc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn - 1) = Math.Abs(LastArc.GetBulge)

                            Else

                                LastArc.Sang = _
                                LastArc.Cp.GetAngle(LastPs(Lastn))

                                LastBs(Lastn - 1) = _
                                Math.Abs(LastArc.GetBulge) * -1

                            End If

                        End If


                    Else
                        Tmparc = SpandEptoArc(Inps(0), Inps(1), InBul)


                        TmpCir = New xCircle(0, 0, 0)
                        TmpCir.Cp = Tmparc.Cp
                        TmpCir.R = Tmparc.R

                        TmpA = LastCir.IntersAcircle(TmpCir)

                        ReDim TmpPs(0 To TmpA.Count - 1)
                        If TmpA.Count > 0 Then
                            For intara = 0 To TmpA.Count - 1
                                TmpPs(intara) = TmpA(intara)
                            Next
                        End If
                        Err.Clear()
                        intara = TmpPs.Count - 1
                        If intara < 0 Then
                            If LastPs(Lastn).Distance(Inps(0)) < Math.Abs(Dis / 10) Then
                                ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)
                                LastPs(Lastn) = Inps(0)
                                LastPs(Lastn + 1) = Inps(1)
                                LastBs(Lastn) = InBul
                            Else
                                ReDim Preserve LastPs(0 To Lastn + 2), LastBs(0 To Lastn + 1)
                                LastPs(Lastn + 1) = Inps(0)
                                LastPs(Lastn + 2) = Inps(1)
                                LastBs(Lastn) = 0
                                LastBs(Lastn + 1) = InBul
                            End If
                        Else

                            ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)

                            LastPs(Lastn) = _
                            GetPsToApMinDisP(TmpPs, Inps(0))

                            LastPs(Lastn + 1) = Inps(1)

                            If LastBs(Lastn - 1) > 0 Then
                                LastArc.Eang = _
                                LastArc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn - 1) = LastArc.GetBulge
                            Else
                                LastArc.Sang = _
                                LastArc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn - 1) = _
                                Math.Abs(LastArc.GetBulge) * -1
                            End If
                            If InBul > 0 Then
                                Tmparc.Sang = _
                                Tmparc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn) = Tmparc.GetBulge

                            Else
                                Tmparc.Eang = _
                                Tmparc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn) = Math.Abs(Tmparc.GetBulge) * -1
                            End If

                        End If
                    End If
                End If
            End If
            ' Rounding arc for Dis < 0 with bulge −Tan(Dangle / 4); Dangle = 3.5 gives about
            ' −1.197.
            If Dangle >= 3.1315926535897933 And _
                Dangle <= 3.9269908169872414 Then

                ReDim Preserve LastPs(0 To Lastn + 2), LastBs(0 To Lastn + 1)

                LastPs(Lastn + 1) = Inps(0)
                LastPs(Lastn + 2) = Inps(1)
                LastBs(Lastn) = Math.Tan(Dangle / 4) * -1
                LastBs(Lastn + 1) = InBul

                Exit Sub
            End If
            ' Second intersection band for Dis < 0, with the same steps.
            If Dangle > 3.9269908169872414 And _
               Dangle < 6.263185307179587 Then
                If LastBs(Lastn - 1) = 0 Then

                    Dim newl As New xLine(0, 0, 0, 0)
                    newl.Sp = Bpfirst
                    newl.Ep = Bpsec

                    If InBul = 0 Then
                        Dim newl1 As New xLine(0, 0, 0, 0)
                        newl1.Sp = Inps(0)
                        newl1.Ep = Inps(1)
                        ipoint = newl.GetIntersPoint(newl1, False)
                        If ipoint.X > -1.0E+200 Or _
                           ipoint.Y > -1.0E+200 Then

                            ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)
                            LastPs(Lastn) = New xPoint(ipoint)
                            LastPs(Lastn + 1) = Inps(1)
                            LastBs(Lastn) = InBul
                        Else
                            MsgBox("两线没有交点，多义线偏移出错！")
                        End If

                    Else
                        Tmparc = New xArc(0, 0, 0, 0, 0)
                        Tmparc = SpandEptoArc(Inps(0), Inps(1), InBul)


                        TmpCir = New xCircle(0, 0, 0)
                        TmpCir.Cp = Tmparc.Cp
                        TmpCir.R = Tmparc.R

                        TmpA = TmpCir.IntersAline(newl.ContinuationFromAp("s", Math.Abs(Dis * 20)).ContinuationFromAp("e", Math.Abs(Dis * 20)))

                        ReDim TmpPs(0 To TmpA.Count - 1)
                        If TmpA.Count > 0 Then
                            For intara = 0 To TmpA.Count - 1
                                TmpPs(intara) = TmpA(intara)
                            Next
                        End If
                        Err.Clear()
                        intara = TmpPs.Count - 1
                        If intara < 0 Then

                            If LastPs(Lastn).Distance(Inps(0)) < Math.Abs(Dis / 10) Then
                                ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)
                                LastPs(Lastn) = Inps(0)
                                LastPs(Lastn + 1) = Inps(1)
                                LastBs(Lastn) = InBul
                            Else
                                ReDim Preserve LastPs(0 To Lastn + 2), LastBs(0 To Lastn + 1)
                                LastPs(Lastn + 1) = Inps(0)
                                LastPs(Lastn + 2) = Inps(1)
                                LastBs(Lastn) = 0
                                LastBs(Lastn + 1) = InBul
                            End If
                        Else

                            ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)


                            LastPs(Lastn) = _
                            GetPsToApMinDisP(TmpPs, LastPs(Lastn))

                            LastPs(Lastn + 1) = Inps(1)
                            If InBul > 0 Then
                                Tmparc.Sang = _
                                Tmparc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn) = Math.Abs(Tmparc.GetBulge)
                            Else
                                Tmparc.Eang = _
                                Tmparc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn) = Math.Abs(Tmparc.GetBulge) * -1
                            End If

                        End If

                    End If

                Else
                    LastArc = SpandEptoArc(Bpfirst, Bpsec, LastBs(Lastn - 1))


                    LastCir = New xCircle(0, 0, 0)
                    LastCir.Cp = LastArc.Cp
                    LastCir.R = LastArc.R

                    If InBul = 0 Then

                        TmpLine = New xLine(0, 0, 0, 0)

                        TmpLine.Sp = Inps(0)
                        TmpLine.Ep = Inps(1)

                        TmpA = LastCir.IntersAline(TmpLine.ContinuationFromAp("s", Math.Abs(Dis * 20)).ContinuationFromAp("e", Math.Abs(Dis * 20)))

                        ReDim TmpPs(0 To TmpA.Count - 1)
                        If TmpA.Count > 0 Then
                            For intara = 0 To TmpA.Count - 1
                                TmpPs(intara) = TmpA(intara)
                            Next
                        End If

                        intara = TmpPs.Count - 1

                        If intara < 0 Then
                            If LastPs(Lastn).Distance(Inps(0)) < Math.Abs(Dis / 10) Then
                                ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)
                                LastPs(Lastn) = Inps(0)
                                LastPs(Lastn + 1) = Inps(1)
                                LastBs(Lastn) = InBul
                            Else
                                ReDim Preserve LastPs(0 To Lastn + 2), LastBs(0 To Lastn + 1)
                                LastPs(Lastn + 1) = Inps(0)
                                LastPs(Lastn + 2) = Inps(1)
                                LastBs(Lastn) = 0
                                LastBs(Lastn + 1) = InBul
                            End If
                        Else

                            ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)


                            LastPs(Lastn) = _
                            GetPsToApMinDisP(TmpPs, Inps(1))
                            LastPs(Lastn + 1) = Inps(1)
                            LastBs(Lastn) = InBul
                            If LastBs(Lastn - 1) > 0 Then
                                LastArc.Eang = _
                                LastArc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn - 1) = Math.Abs(LastArc.GetBulge)
                            Else
                                LastArc.Sang = _
                                LastArc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn - 1) = _
                                Math.Abs(LastArc.GetBulge) * -1
                            End If

                        End If


                    Else
                        Tmparc = SpandEptoArc(Inps(0), Inps(1), InBul)


                        TmpCir = New xCircle(0, 0, 0)
                        TmpCir.Cp = Tmparc.Cp
                        TmpCir.R = Tmparc.R

                        TmpA = LastCir.IntersAcircle(TmpCir)

                        ReDim TmpPs(0 To TmpA.Count - 1)
                        If TmpA.Count > 0 Then
                            For intara = 0 To TmpA.Count - 1
                                TmpPs(intara) = TmpA(intara)
                            Next
                        End If
                        Err.Clear()
                        intara = TmpPs.Count - 1
                        If intara < 0 Then
                            If LastPs(Lastn).Distance(Inps(0)) < Math.Abs(Dis / 10) Then
                                ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)
                                LastPs(Lastn) = Inps(0)
                                LastPs(Lastn + 1) = Inps(1)
                                LastBs(Lastn) = InBul
                            Else
                                ReDim Preserve LastPs(0 To Lastn + 2), LastBs(0 To Lastn + 1)
                                LastPs(Lastn + 1) = Inps(0)
                                LastPs(Lastn + 2) = Inps(1)
                                LastBs(Lastn) = 0
                                LastBs(Lastn + 1) = InBul
                            End If
                        Else

                            ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)

                            LastPs(Lastn) = _
                            GetPsToApMinDisP(TmpPs, Inps(0))

                            LastPs(Lastn + 1) = Inps(1)

                            If LastBs(Lastn - 1) > 0 Then
                                LastArc.Eang = _
                                LastArc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn - 1) = LastArc.GetBulge
                            Else
                                LastArc.Sang = _
                                LastArc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn - 1) = _
                                Math.Abs(LastArc.GetBulge) * -1
                            End If
                            If InBul > 0 Then
                                Tmparc.Sang = _
                                Tmparc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn) = Tmparc.GetBulge

                            Else
                                Tmparc.Eang = _
                                Tmparc.Cp.GetAngle(LastPs(Lastn))
                                LastBs(Lastn) = Math.Abs(Tmparc.GetBulge) * -1
                            End If

                        End If
                    End If
                End If
            End If
            ' A near-full turn is treated as near-tangent, as at the start of this branch.
            If Dangle >= 6.263185307179587 And _
                Dangle < 6.303185307179586 Then
                If Bpsec.Distance(Inps(0)) <= 1 Then
                    ReDim Preserve LastPs(0 To Lastn + 1), LastBs(0 To Lastn)
                    LastPs(Lastn + 1) = Inps(1)
                    LastBs(Lastn) = InBul
                Else
                    ReDim Preserve LastPs(0 To Lastn + 2), LastBs(0 To Lastn + 1)
                    LastPs(Lastn + 1) = Inps(0)
                    LastPs(Lastn + 2) = Inps(1)
                    LastBs(Lastn) = 0
                    LastBs(Lastn + 1) = InBul
                End If

                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Moves each end of one segment by Dis at the travel direction there minus 90°, which is the
    ''' right side for positive Dis; GetSl supplies that direction. For an arc this move is radial,
    ''' so the included angle, and therefore the bulge, stays valid: positive bulges move outward
    ''' and negative ones inward. Example: the line (0,0)→(10,0) with Dis = 2 becomes
    ''' (0,−2)→(10,−2).
    ''' </summary>
    Public Sub SpEpBulToOffset(ByRef Sp As xPoint, ByRef Ep As xPoint, _
                               ByRef Bul As Double, _
                               Optional ByVal Dis As Double = 0)
        Dim TmpSpDir, TmpEpDir As xPoint
        TmpSpDir = GetSl(Sp, Ep, Bul, Sp)
        TmpEpDir = GetSl(Sp, Ep, Bul, Ep)
        Sp = Sp.Polar(Sp.GetAngle(TmpSpDir) - Math.PI / 2, Dis)
        Ep = Ep.Polar(Ep.GetAngle(TmpEpDir) - Math.PI / 2, Dis)
    End Sub
    ''' <summary>
    ''' Returns the candidate nearest Ap, the first one on ties. Entry 0 is returned as the stored
    ''' object, and later winners as copies. With an empty array nothing is returned, so the result
    ''' is Nothing; Add2pBulToPsBs calls it only after checking that the array is non-empty.
    ''' </summary>
    Public Function GetPsToApMinDisP(ByRef Inps() As xPoint, ByVal Ap As _
                                     xPoint) As xPoint
        Dim update As Long
        Dim MinP As New xPoint(0, 0, 0)
        On Error Resume Next
        update = Inps.Count - 1
        If update < 0 Then
            Err.Clear()
        Else
            Dim i As Long
            Dim Tmpd As Double, Mindis As Double
            MinP = Inps(0)
            Mindis = Ap.Distance(Inps(0))
            If update > 0 Then
                For i = 1 To update
                    Tmpd = Inps(i).Distance(Ap)
                    If Tmpd < Mindis Then
                        Mindis = Tmpd
                        MinP = New xPoint(Inps(i))
                    End If
                Next
            End If
            Return MinP
        End If

    End Function
    ''' <summary>
    ''' Tangent direction point used by SpEpBulToOffset and Add2pBulToPsBs, computed the same way as
    ''' GetSubSL.
    ''' </summary>
    Public Function GetSl(ByVal Sp As xPoint, ByVal Ep As xPoint, _
                      ByVal Bul As Double, ByVal Ap As xPoint) As xPoint
        GetSl = New xPoint(0, 0, 0)
        If Bul = 0 Then
            Dim newL As New xLine(0, 0, 0, 0)
            newL.Sp = New xPoint(Sp)
            newL.Ep = New xPoint(Ep)
            If newL.GetPtoMeDis(Ap) <= 10 Then
                Dim Thetal As Double = newL.GetAngle
                GetSl = Ap.Polar(Thetal, 100)
            Else
                MsgBox("点不在线上。")
            End If
        Else
            Dim TmpA As xArc
            TmpA = SpandEptoArc(Sp, Ep, Bul)
            Dim TMPP As xPoint = TmpA.Cp
            Dim TmpDis As Double
            TmpDis = TMPP.Distance(Ap)

            If Math.Abs(TmpDis - TmpA.R) <= 10 Then
                Dim Sita As Double
                Sita = TMPP.GetAngle(Ap)
                If Bul > 0 Then
                    GetSl = Ap.Polar(Sita + Math.PI / 2, 100)
                Else
                    GetSl = Ap.Polar(Sita - Math.PI / 2, 100)
                End If
            Else
                MsgBox("点不在线上。")
            End If
        End If
    End Function

    ''' <summary>
    ''' Writes the path as marker-delimited text: points between START_POINTS and END_POINTS (one
    ''' xPoint.ToString each) and bulges between START_BULGES and END_BULGES, all wrapped in
    ''' START_POLYLINE/END_POLYLINE. Layer, width and closed state are not written.
    ''' </summary>
    Public Function ToStrings() As ArrayList
        Dim Tmpa As New ArrayList
        Dim Tmpstr As String = ""
        Dim p1 As xPoint = New xPoint(0, 0, 0)
        Dim b1 As Double
        Tmpa.Add("START_POLYLINE")
        Tmpa.Add("START_POINTS")
        For Each p1 In _Points
            Tmpa.Add(p1.ToString)
        Next
        Tmpa.Add("END_POINTS")
        Tmpa.Add("START_BULGES")
        For Each b1 In _Bulges
            Tmpa.Add(b1.ToString)
        Next
        Tmpa.Add("END_BULGES")
        Tmpa.Add("END_POLYLINE")
        Return Tmpa
    End Function
    ''' <summary>
    ''' Reads the ToStrings layout: lines are collected after each START marker and turned into
    ''' points or bulges at the matching END marker. Each point line contributes only its first two
    ''' comma fields, as X and Y, with Z set to 0. START_POLYLINE and END_POLYLINE fall into Case
    ''' Else and are dropped at the next START reset. Every item must be a String.
    ''' </summary>
    Public Sub FromStrings(ByVal Strs As ArrayList)
        Dim Sdata As New ArrayList

        Dim newP As xPoint = New xPoint(0, 0, 0)
        For Each str3 As String In Strs
            Select Case str3
                Case "START_POINTS"
                    Sdata = New ArrayList
                Case "END_POINTS"
                    _Points = New ArrayList
                    For Each sdt As String In Sdata
                        Dim TK() As String = Split(sdt, ",")
                        newP = New xPoint(Val(TK(0)), Val(TK(1)), 0)
                        _Points.Add(newP)
                    Next
                Case "START_BULGES"
                    Sdata = New ArrayList
                Case "END_BULGES"
                    _Bulges = New ArrayList
                    For Each sdt As String In Sdata
                        _Bulges.Add(Val(sdt))
                    Next
                Case Else
                    Sdata.Add(str3)
            End Select

        Next

    End Sub
End Class
