' A modal dialog for editing an xFlower shape held in NowShape. On load it fills the fields and
' drop-downs from NowShape and draws its polylines in DrawBox. UpdateDraw reads a DWG/DXF file
' through GetPolylineByFile, which turns arcs, lines, circles and polylines into xPolyline
' outlines, joins open pieces where it can, and offers to close any that stay open. The result
' replaces NowShape.Shapes and is redrawn. OK writes the edited distance, rotation and note back
' into NowShape, and Cancel leaves it unchanged.
Imports System.Windows.Forms
Imports System.IO
Imports VectorDraw.Geometry
Imports VectorDraw.Professional.vdFigures

Public Class FlowerEdit
    ''' <summary>
    ''' Public so the caller can assign the shape to edit before the form loads, because
    ''' FlowerEdit_Load reads every field from it; the caller reads it back after an OK result.
    ''' </summary>
    Public NowShape As New xFlower(114.3, 5.0, Math.PI / 2, 200)


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Val reads only the leading numeric part of the text, so an empty or non-numeric entry
        ' gives 0. The rotation text goes through Ator before it is stored, and Rtoa reverses this
        ' in FlowerEdit_Load.
        NowShape.DisWithStart = Val(DisWithSP.Text) : NowShape.Rotation = Ator(Val(Rotation.Text)) : NowShape.Note = Note.Text
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FlowerEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer, r As Double
        Call SetLanguage()
        OutDiameter.Text = NowShape.OutDiameter.ToString()
        ' Diameter and thickness are shown read-only; OK_Button_Click never writes them back.
        OutDiameter.Enabled = False

        Thickness.Text = NowShape.Thickness.ToString()
        Thickness.Enabled = False

        DisWithSP.Items.Clear()
        i = 50
        ' Offers 100 preset distances: 50, 100, … 5000.
        Do Until i > 5000
            DisWithSP.Items().Add(i)
            i = i + 50
        Loop
        DisWithSP.Text = NowShape.DisWithStart.ToString()

        Rotation.Items.Clear()
        r = 0.0
        ' Offers 33 preset angles, from 0 to 360 in steps of 11.25. Each step is exact in binary,
        ' so 360 itself is reached and included.
        Do Until r > 360
            Rotation.Items().Add(r.ToString)
            r = r + 11.25
        Loop
        ' Rounding to 5 decimals hides floating-point noise from the Rtoa conversion, for example
        ' when showing a stored Math.PI / 2.
        Rotation.Text = Math.Round(Rtoa(NowShape.Rotation), 5).ToString
        Note.Text = NowShape.Note


        ' Hides the property grid so only the drawing area shows.
        Call ShowProperty(False)
        Me.TabControlBox.SelectedIndex = 1
        ' Clears the canvas before drawing, so only NowShape's outlines appear and ZoomAll fits to
        ' them.
        DrawBox.BaseControl.ActiveDocument.[New]()
        For Each plin As xPolyline In NowShape.Shapes
            plin.DrawMe(DrawBox)
        Next plin
        Me.DrawBox.BaseControl.Focus()
        DrawBox.BaseControl.ActiveDocument.ZoomAll()
        DrawBox.BaseControl.ActiveDocument.Redraw(True)

    End Sub

    Private Sub ShowProperty(ByVal B As Boolean)
        Dim Spliter As SplitContainer
        ' GetContainerControl is expected to return the SplitContainer that holds the grid;
        ' collapsing its first panel hides the grid.
        Spliter = DrawBox.vdGrid.Parent.GetContainerControl
        Spliter.Panel1Collapsed = Not B
    End Sub

    Private Sub SetLanguage()


    End Sub

    Private Sub GetPath_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GetPath.Click
        Dim fd As OpenFileDialog = New OpenFileDialog

        fd.Filter = "Drawing Files (*.dwg)|*.dwg|Drawing Files (*.dxf)|*.dxf|All Files (*.*)|*.*"
        fd.CheckFileExists = True
        fd.CheckPathExists = True
        fd.Multiselect = False
        ' ReadOnlyChecked only sets the dialog's check box. The chosen path is just copied into
        ' FileName, and the file is opened later by GetPolylineByFile.
        fd.ReadOnlyChecked = True

        If fd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            FileName.Text = fd.FileName
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty list when FileName does not name an existing file. Otherwise it returns
    ''' every outline from the file's active layout as xPolyline objects.
    ''' </summary>
    Public Function GetPolylineByFile() As ArrayList
        Dim i, LenPly As Int64
        Dim ARC As New xArc
        Dim CIR As New xCircle
        Dim LIN As New xLine
        Dim PLY As New xPolyline

        Dim arrA As Double() = New Double(2) {}
        Dim arrB As Double() = New Double(2) {}
        Dim arrC As Double() = New Double(2) {}
        Dim ArrPtList As New ArrayList
        Dim ArrBulge As New ArrayList
        Dim vtx As Vertex
        Dim NewSHP, POLY As xShape

        Dim SHP As New ArrayList
        Dim NexLst As New ArrayList
        GetPolylineByFile = New ArrayList
        If File.Exists(FileName.Text) Then
            Me.TabControlBox.SelectedIndex = 1
            Me.DrawBox.Focus()
            Me.DrawBox.BaseControl.Focus()
            ' Opening the file replaces the canvas content. It is read into SHP and then cleared
            ' by New() below.
            DrawBox.BaseControl.ActiveDocument.Document.Open(FileName.Text)

            LenPly = DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities.Count
            For i = 0 To (LenPly - 1)
                ' Entities are matched by runtime type name. Any other entity type, such as text
                ' or hatches, is skipped.
                Select Case DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities(CInt(i)).GetType.Name
                    Case "vdArc"
                        With CType(DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities(CInt(i)), vdArc)
                            NewSHP = New xArc(CType(.Center.x, Double), CType(.Center.y, Double), CType(.Radius, Double), CType(.StartAngle, Double), CType(.EndAngle, Double))
                            SHP.Add(NewSHP)
                        End With
                    Case "vdCircle"
                        With CType(DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities(CInt(i)), vdCircle)
                            NewSHP = New xCircle(CType(.Center.x, Double), CType(.Center.y, Double), CType(.Radius, Double))
                            SHP.Add(NewSHP)
                        End With

                    Case "vdLine"
                        With CType(DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities(CInt(i)), vdLine)
                            NewSHP = New xLine(CType(.StartPoint.x, Double), CType(.StartPoint.y, Double), CType(.EndPoint.x, Double), CType(.EndPoint.y, Double))
                            SHP.Add(NewSHP)
                        End With
                    Case "vdPolyline"
                        With CType(DrawBox.BaseControl.ActiveDocument.ActionLayout.Entities(CInt(i)), vdPolyline)
                            ' The outer For bound was fixed when that loop started, so reusing
                            ' LenPly here does not change how many entities are visited. A
                            ' polyline with no vertices is dropped.
                            LenPly = .VertexList.Count
                            If LenPly > 0 Then
                                ArrPtList = New ArrayList
                                ArrBulge = New ArrayList
                                For j As Int64 = 0 To (LenPly - 1)
                                    vtx = CType(.VertexList(CInt(j)), Vertex)
                                    ArrPtList.Add(New xPoint(CType(vtx.x, Double), CType(vtx.y, Double), CType(vtx.z, Double)))
                                    ArrBulge.Add(CType(vtx.Bulge, Double))
                                Next
                                NewSHP = New xPolyline(ArrPtList, ArrBulge)
                                SHP.Add(NewSHP)
                            End If
                        End With
                End Select
            Next
            DrawBox.BaseControl.ActiveDocument.[New]()

            GetPolylineByFile.Clear()
            NexLst.Clear()

            'set all the entity to list;Arc List;
            For Each POLY In SHP
                ' Circles and closed polylines are complete outlines and go straight to the
                ' result. Arcs, lines and open polylines go to NexLst so they can be joined.
                Select Case UCase(POLY.ShapeType)
                    Case UCase("Arc")
                        ARC = CType(POLY, xArc)
                        NexLst.Add(ARC.ToPolyline)
                    Case UCase("Line")
                        LIN = CType(POLY, xLine)
                        NexLst.Add(LIN.ToPolyline)
                    Case UCase("Circle")
                        CIR = CType(POLY, xCircle)
                        PLY = CIR.ToPolyline : GetPolylineByFile.Add(PLY)
                    Case UCase("Polyline")
                        PLY = CType(POLY, xPolyline)
                        If PLY.Closed Then GetPolylineByFile.Add(PLY) Else NexLst.Add(POLY)
                End Select
            Next POLY
            ' connect all the polyline closed or unclosed
            Dim Flag As Boolean
            Dim pline As xPolyline
            Dim Removeline As New ArrayList
            ' Joining loop: each pass takes the first open piece as pline and keeps scanning the
            ' rest until a scan merges nothing. Example: with A, B, C where B joins A and C joins
            ' the grown A+B, pline=A absorbs B and C, then a further scan finds nothing and A goes
            ' to the result. A lone leftover piece goes in as it is.
            Do Until NexLst.Count <= 0
                If NexLst.Count > 1 Then
                    pline = CType(NexLst(0), xPolyline)
                    NexLst.RemoveAt(0)
                    Flag = True
                    Do Until Flag = False
                        Flag = False
                        If NexLst.Count > 0 Then
                            Removeline = New ArrayList
                            For Each POLY In NexLst
                                PLY = CType(POLY, xPolyline)
                                ' AndAlso stops at the first side, so AddaPolylinetoMe is not
                                ' called once pline already reports itself closed.
                                If Not pline.ReConfirmClosed() AndAlso pline.AddaPolylinetoMe(PLY) Then
                                    Flag = True
                                    Removeline.Add(PLY)
                                End If
                            Next POLY
                            ' Merged pieces are removed after the scan, because the list cannot be
                            ' changed while For Each is walking it.
                            For Each POLY In Removeline
                                PLY = CType(POLY, xPolyline)
                                NexLst.Remove(PLY)
                            Next POLY
                        End If
                    Loop
                    GetPolylineByFile.Add(pline)
                Else
                    GetPolylineByFile.Add(NexLst(0))
                    NexLst.RemoveAt(0)
                End If
            Loop
            'If there is not closed shape, it will conform it's a closed shape manually'

            Removeline.Clear()
            ' Pieces that still do not report themselves closed, including lone arcs or lines, are
            ' collected here.
            For Each POLY In GetPolylineByFile
                PLY = CType(POLY, xPolyline)
                If Not PLY.ReConfirmClosed Then Removeline.Add(PLY)
            Next POLY
            If Removeline.Count > 0 Then
                ' The user is asked whether to mark these as closed. Answering No keeps them open
                ' in the returned list.
                If MsgBox("共有" & Removeline.Count.ToString & "个对像不封闭，是否设成封闭？", MsgBoxStyle.YesNo, "有图形不封闭") = MsgBoxResult.Yes Then
                    For Each POLY In Removeline
                        PLY = CType(POLY, xPolyline)
                        PLY.Closed = True
                    Next
                End If
            End If

        End If


    End Function

    Private Sub UpdateDraw_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpdateDraw.Click
        ' With no valid path, the file picker opens first. If the user cancels, the current shapes
        ' are kept and simply redrawn.
        If Not File.Exists(FileName.Text) Then Call GetPath_Click(sender, e)

        If File.Exists(FileName.Text) Then
            ' The whole shape list is replaced by the file's outlines, and OK is not needed for
            ' this; a file with no supported entities leaves NowShape with no shapes.
            NowShape.Shapes = GetPolylineByFile()
        End If

        Me.TabControlBox.SelectedIndex = 1
        DrawBox.BaseControl.ActiveDocument.[New]()
        For Each plin As xPolyline In NowShape.Shapes
            plin.DrawMe(Me.DrawBox)
        Next
        Me.DrawBox.BaseControl.Focus()
        DrawBox.BaseControl.ActiveDocument.ZoomAll()
        DrawBox.BaseControl.ActiveDocument.Redraw(True)

    End Sub


End Class
