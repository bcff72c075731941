' Models one pipe to be cut: its outside and inside diameters, wall thickness, length, material,
' quantity, note and an ordered list of shapes (end cuts, notches, openings, penetrations, sits,
' three-plies, trevets, flowers) placed along its axis. The three size setters keep outside
' diameter, inside diameter and thickness consistent and push the result into every shape, while
' setting Length throws all shapes away and rebuilds two plain end cuts. ShapesSort orders the
' shapes by axial distance, gives end-type shapes alternating directions and reattaches notches,
' and almost every geometry routine calls it before reading the list. A pipe round-trips through a
' START_PIPE/END_PIPE list of text lines, and the drawing routines turn shape outlines into flat
' polylines, 3D lines or cutting paths and then into VectorDraw blocks and inserts. The nesting
' helpers compare the end cuts of two pipes to choose which ends meet and how far one pipe must be
' rotated and moved.
Imports System.Collections.Generic
Imports System.Text
Imports VectorDraw.Geometry
Imports VectorDraw.Professional.vdPrimaries
Imports VectorDraw.Professional.vdFigures
Imports vdControls

''' <summary>
''' Shape entries are stored untyped in an ArrayList; members read them through xPipeShape variables
''' and narrow them to xEndcut or a concrete class according to each entry's Type value.
''' </summary>
Public Class xPipe

    Private _Name As String                         '名字
    Private _ID As Long                             '编号
    Private _OutsideDiameter As Double              '外径
    ''' <summary>
    ''' Only the size setters write this field, and each keeps it equal to _OutsideDiameter minus
    ''' twice _Thickness whenever it accepts a value.
    ''' </summary>
    Private _InsideDiameter As Double               '内径
    Private _Thickness As Double                    '厚度
    Private _Length As Double                       '长度
    Private _Material As xMaterial                  '材料
    Private _Quantity As Integer = 1                '数量
    ''' <summary>
    ''' Written and read back as the WORKER line and carried over by the copy constructor.
    ''' </summary>
    Private _Worker As String = "RENVINOR"                   '加工序
    ''' <summary>
    ''' Axial order is only meaningful after ShapesSort, which sorts this list in place and also
    ''' changes the directions and notch attachment of its shapes.
    ''' </summary>
    Private _Shapes As New ArrayList                '杆件系列

    Private _Heads As New Hashtable
    Private _Changed As Boolean = True               '如果当前文件是有修改过的

    ''' <summary>
    ''' Every pipe starts with exactly two end cuts, one at distance 0 and one at L_, so GetLength,
    ''' ShapesSort and the end-cut lookups have a pair to work with from the start.
    ''' </summary>
    Public Sub New(Optional ByVal Name_ As String = "Pipe1", Optional ByVal ID_ As Long = 1, Optional ByVal OD_ As Double = 114.3, Optional ByVal T_ As Double = 5, Optional ByVal L_ As Double = 1000, Optional ByVal M_ As String = "Q235-A", Optional ByVal Qty_ As Integer = 1, Optional ByVal Note_ As String = "")
        _Name = Name_
        _ID = ID_
        _OutsideDiameter = OD_
        ' Assigned through the Thickness property rather than the field so that _InsideDiameter is
        ' derived: with the defaults, 114.3 - 2 * 5 = 104.3. _Shapes is still empty here, so the
        ' setter's resync loop touches nothing.
        Me.Thickness = T_
        _Length = L_
        ' Only the grade name comes from M_; the other material values, including the density 7.85
        ' that Weight uses, are fixed here.
        _Material = New xMaterial(M_, "235", 7.85, CutStyle.All, 235, 410, "")
        _Shapes = New ArrayList
        _Quantity = Qty_
        Me.Note = Note_
        Dim E1, E2 As xEndcut
        ' The size given to xEndcut is overwritten a few lines down by this pipe's own diameter
        ' and thickness, so a non-default OD_ or T_ still reaches both cuts.
        E1 = New xEndcut(114.3, 5, Math.PI / 2, 0, 0)
        E2 = New xEndcut(114.3, 5, Math.PI / 2, 0, 0)
        E1.OutDiameter = Me.OutsideDiameter
        E1.Thickness = Me.Thickness
        E1.DisWithStart = 0
        E1.Ang = General.Ator(0)
        E2.OutDiameter = Me.OutsideDiameter
        E2.Thickness = Me.Thickness
        ' E2 sits at the requested length and E1 at 0; ShapesSort later marks them ToStart and
        ' ToEnd in that order.
        E2.DisWithStart = _Length
        E2.Ang = General.Ator(0)
        _Shapes.Add(E1)
        _Shapes.Add(E2)

    End Sub

    ''' <summary>
    ''' Copy constructor: scalar fields are read from Np, and every shape is rebuilt through its own
    ''' type's constructor that takes a source shape, so the new pipe gets new shape objects in the
    ''' same list order.
    ''' </summary>
    Public Sub New(ByVal Np As xPipe)
        _Name = Np.Name
        _ID = Np.ID
        _OutsideDiameter = Np.OutsideDiameter
        ' Set through the property after _OutsideDiameter so _InsideDiameter is recomputed; the
        ' list is still empty at this point, so no shape is resized before the copies are added.
        Me.Thickness = Np.Thickness
        _Length = Np.Length
        _Material = Np.Material
        _Quantity = Np.Quantity
        Me.Note = Np.Note
        _Worker = Np.Worker
        _Shapes.Clear()
        Dim E1 As xEndcut
        Dim P1 As xNotch
        Dim O1 As xOpen
        Dim PN1 As xPenetration
        Dim SP1 As xPipeShape
        Dim S1 As xSit
        Dim Th1 As xThreeply
        Dim T1 As xTrevet
        For Each SP1 In Np.Shapes
            ' Type decides which constructor runs; a shape whose Type matches none of these cases
            ' is not carried into the copy.
            Select Case SP1.Type
                Case ShapeType.EndCut
                    E1 = New xEndcut(SP1)
                    _Shapes.Add(E1)
                Case ShapeType.Notch
                    P1 = New xNotch(SP1)
                    _Shapes.Add(P1)
                Case ShapeType.Open
                    O1 = New xOpen(SP1)
                    _Shapes.Add(O1)
                Case ShapeType.Penetration
                    PN1 = New xPenetration(SP1)
                    _Shapes.Add(PN1)
                Case ShapeType.Shape
                    SP1 = New xPipeShape(SP1)
                    _Shapes.Add(SP1)
                Case ShapeType.Sit
                    S1 = New xSit(SP1)
                    _Shapes.Add(S1)
                Case ShapeType.ThreePly
                    Th1 = New xThreeply(SP1)
                    _Shapes.Add(Th1)
                Case ShapeType.Trevet
                    T1 = New xTrevet(SP1)
                    _Shapes.Add(T1)
                Case ShapeType.FLower
                    _Shapes.Add(New xFlower(SP1))
            End Select
        Next
    End Sub

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Public Property ID() As Long
        Get
            Return _ID
        End Get
        Set(ByVal value As Long)
            _ID = value
        End Set

    End Property
    '这里加一些安全措施，以保证壁厚大于0,内径大于0,外径大于0
    Public Property OutsideDiameter() As Double
        Get
            Return _OutsideDiameter
        End Get
        Set(ByVal value As Double)
            Dim PS As New xPipeShape(114.3, 5, Math.PI / 2, 0)
            ' Three outcomes: if the current wall still leaves a bore, the wall is kept and the
            ' bore follows (T 5, value 60 gives ID 50); otherwise, if the value still exceeds the
            ' current bore, the bore is kept and the wall absorbs the change (ID 20, T 40, value
            ' 60 gives T 20); otherwise a localized message is shown and no size changes.
            If value - _Thickness * 2 > 0 Then
                _InsideDiameter = value - _Thickness * 2
                _OutsideDiameter = value
            ElseIf value > _InsideDiameter Then
                _Thickness = (value - _InsideDiameter) / 2
                _OutsideDiameter = value
            Else
                MsgBox(General.MyLanguage.GetString(6, 10, 1), MsgBoxStyle.OkOnly, General.MyLanguage.GetString(6, 10, 0))
            End If
            ' Runs whether or not the value was accepted, so every shape ends up with the pipe's
            ' current outside diameter and thickness.
            For Each PS In _Shapes
                PS.OutDiameter = _OutsideDiameter
                PS.Thickness = _Thickness
            Next
        End Set
    End Property
    Public Property InsideDiameter() As Double
        Get
            Return _InsideDiameter
        End Get
        Set(ByVal value As Double)
            Dim PS As Object
            ' A bore at or beyond the OD grows the OD by two walls (OD 114.3, T 5, value 120 gives
            ' OD 130); a bore between 0 and the OD keeps the OD and recomputes the wall (value 100
            ' gives T 7.15); zero or a negative value shows a message and changes nothing.
            If value >= _OutsideDiameter Then
                _OutsideDiameter = value + _Thickness * 2
                _InsideDiameter = value
            ElseIf value > 0 And value < _OutsideDiameter Then
                _Thickness = (_OutsideDiameter - value) / 2
                _InsideDiameter = value
            Else
                MsgBox(General.MyLanguage.GetString(6, 11, 1), MsgBoxStyle.OkOnly, General.MyLanguage.GetString(6, 11, 0))
            End If
            ' PS is declared As Object here, so OutDiameter and Thickness are resolved late-bound
            ' on each entry; otherwise this is the same resync as in the OutsideDiameter setter.
            For Each PS In _Shapes
                PS.OutDiameter = _OutsideDiameter
                PS.Thickness = _Thickness
            Next
        End Set
    End Property

    Public Property Thickness() As Double
        Get
            Return _Thickness
        End Get
        Set(ByVal value As Double)
            Dim PS As New xPipeShape(114.3, 5, Math.PI / 2, 0)

            ' Keeps the OD when it still leaves a positive bore (OD 114.3, T 6 gives ID 102.3);
            ' otherwise keeps the bore and grows the OD (ID 104.3, T 60 gives OD 224.3). The new
            ' thickness is stored in both cases.
            If _OutsideDiameter - value * 2 > 0 Then
                _InsideDiameter = _OutsideDiameter - value * 2
            Else
                _OutsideDiameter = _InsideDiameter + value * 2
            End If
            _Thickness = value

            For Each PS In _Shapes
                PS.OutDiameter = _OutsideDiameter
                PS.Thickness = _Thickness
            Next
        End Set
    End Property

    Public Property Quantity() As Integer
        Get
            Return _Quantity
        End Get
        Set(ByVal value As Integer)
            ' Negative counts become 0; FromStrings writes _Quantity directly and so does not pass
            ' through this clamp.
            _Quantity = Math.Max(0, value)
        End Set
    End Property
    Public Property Length() As Double
        Get
            ' The getter measures rather than returns the stored value: it overwrites _Length with
            ' GetLength, the axial span of the end-cut outlines. With no end-cut shape that span
            ' is -1.0E+200 - 1.0E+200 = -2.0E+200.
            _Length = GetLength()
            Return _Length
        End Get
        Set(ByVal value As Double)
            ' Setting a length discards every shape, notches and openings included, and rebuilds
            ' two square end cuts at 0 and the new value, exactly as the first constructor does.
            _Length = value
            _Shapes.Clear()
            Dim E1, E2 As xEndcut
            E1 = New xEndcut(114.3, 5, Math.PI / 2, 0, 0)
            E2 = New xEndcut(114.3, 5, Math.PI / 2, 0, 0)
            E1.OutDiameter = Me.OutsideDiameter
            E1.Thickness = Me.Thickness
            E1.DisWithStart = 0
            E1.Ang = General.Ator(0)
            E2.OutDiameter = Me.OutsideDiameter
            E2.Thickness = Me.Thickness
            E2.DisWithStart = _Length
            E2.Ang = General.Ator(0)
            _Shapes.Add(E1)
            _Shapes.Add(E2)
        End Set

    End Property
    Public Property Material() As xMaterial
        Get
            Return _Material
        End Get
        Set(ByVal value As xMaterial)
            _Material = value
        End Set
    End Property
    Public Property Worker() As String
        Get
            Return _Worker
        End Get
        Set(ByVal value As String)
            _Worker = value
        End Set
    End Property
    ''' <summary>
    ''' The setter installs the list as given, without resizing or sorting its shapes; Reverse uses
    ''' it to put the reversed shapes on its copy.
    ''' </summary>
    Public Property Shapes() As ArrayList
        Get
            Return _Shapes
        End Get
        Set(ByVal value As ArrayList)
            _Shapes = value
        End Set
    End Property
    ''' <summary>
    ''' Appends without sorting or resizing and returns the new shape's index, which is the count
    ''' before the add; the next ShapesSort may move the shape, so the index is only good until
    ''' then.
    ''' </summary>
    Public Function AddShape(ByVal InShape As xPipeShape) As Integer
        Dim RefI As Integer = -1
        RefI = _Shapes.Count
        _Shapes.Add(InShape)
        Return RefI
    End Function
    ''' <summary>
    ''' Wall cross-section as an annulus: for OD 114.3 and ID 104.3, pi * (57.15^2 - 52.15^2) = pi *
    ''' 546.5, about 1716.9 mm².
    ''' </summary>
    Public ReadOnly Property Area() As Double
        Get
            Return ((_OutsideDiameter / 2) ^ 2 - (InsideDiameter / 2) ^ 2) * Math.PI
        End Get
    End Property
    Public ReadOnly Property Volumn() As Double
        Get
            ' Reads Length, so a pipe read from a file measures between its end cuts.
            Return Area() * Length
        End Get
    End Property

    ''' <summary>
    ''' For the default pipe with Length reading 1000, 1716.9 * 1000 * 7.85 / 1000000 is about 13.48
    ''' kg; Quantity is not applied, so this is the weight of one piece.
    ''' </summary>
    Public ReadOnly Property Weight() As Double
        Get
            ' mm³ times the material's density in g/cm³ gives mg, so 10^6 of them make a kg.
            Return Volumn() * _Material.Density / 1000000    'Kg
        End Get
    End Property
    ''' <summary>
    ''' Produces name-OD,thickness,material name,quantity,note, for example "Pipe1-114.3,5," then
    ''' the material name, ",1," and an empty note; it is declared without Overrides, so only calls
    ''' made through an xPipe reference reach it.
    ''' </summary>
    Public Function ToString() As String
        Return _Name & "-" & _OutsideDiameter & "," & _Thickness & "," & _Material.Name & "," & _Quantity & "," & Note
    End Function
    '对杆件上的系列进行排序，看是否存在相互重叠的异形开口，并且看所有端切割的方向顺序是否可以配对起来
    Public Sub ShapesSort(Optional ByVal CheckCut As Boolean = False)
        ' Bubble sort: passes repeat until one finds no pair out of order. End-cut shapes are
        ' keyed by the Dis of the second point GetMaxpAndMinp returns and every other shape by
        ' DisWithStart, so end cuts sort by a point on their outline rather than by their
        ' reference distance.
        Dim IsChanged As Boolean = True
        Dim CordNo As Integer = 0 '控制端切的方向代码
        Dim SL1, SL2 As New ArrayList
        Dim I, J As Long
        Dim D1, D2 As Double
        Dim E1, ES1 As xPipeShape
        Dim PP1 As xPipePoint
        Dim LA As ArrayList
        Dim EE1, EE2, EE3 As xEndcut
        Dim N1 As xNotch
        Dim S1 As xSit
        Dim TT1 As xThreeply
        Dim T1 As xTrevet
        Dim Temp_Arr As New ArrayList
        IsChanged = True
        While IsChanged
            IsChanged = False
            For I = 0 To _Shapes.Count - 2
                E1 = _Shapes(I)
                ES1 = _Shapes(I + 1)
                If E1.IsEndCut = True Then
                    EE1 = E1
                    LA = EE1.GetMaxpAndMinp
                    PP1 = LA(1)
                    D1 = PP1.Dis
                Else
                    D1 = E1.DisWithStart
                End If
                If ES1.IsEndCut = True Then
                    EE2 = ES1
                    LA = EE2.GetMaxpAndMinp
                    PP1 = LA(1)
                    D2 = PP1.Dis
                Else
                    D2 = ES1.DisWithStart
                End If
                If D1 > D2 Then
                    ' Swap done as remove-then-insert at both positions; a list of 0 or 1 shapes
                    ' never enters the For loop, so the While stops after one empty pass.
                    _Shapes.RemoveAt(I)
                    _Shapes.Insert(I, ES1)
                    _Shapes.RemoveAt(I + 1)
                    _Shapes.Insert(I + 1, E1)
                    IsChanged = True
                End If
            Next
        End While

        ' Numbers end-type shapes (end cut, sit, three-ply, trevet) in sorted order: odd ones face
        ' ToStart and even ones ToEnd, so four of them get ToStart, ToEnd, ToStart, ToEnd and each
        ' consecutive pair bounds one segment. Other shape types do not advance CordNo.
        For I = 0 To _Shapes.Count - 1
            E1 = _Shapes(I)
            If E1.Type = ShapeType.EndCut Then
                CordNo += 1
                EE1 = E1
                If CordNo Mod 2 = 1 Then
                    EE1.Director = DirectorType.ToStart
                Else
                    EE1.Director = DirectorType.ToEnd
                End If
                E1 = EE1
            ElseIf E1.Type = ShapeType.Sit Then
                CordNo += 1
                S1 = E1
                If CordNo Mod 2 = 1 Then
                    S1.Director = DirectorType.ToStart
                Else
                    S1.Director = DirectorType.ToEnd
                End If
                E1 = S1
            ElseIf E1.Type = ShapeType.ThreePly Then
                CordNo += 1
                TT1 = E1
                If CordNo Mod 2 = 1 Then
                    TT1.Director = DirectorType.ToStart
                Else
                    TT1.Director = DirectorType.ToEnd
                End If
                E1 = TT1
            ElseIf E1.Type = ShapeType.Trevet Then
                CordNo += 1
                T1 = E1
                If CordNo Mod 2 = 1 Then
                    T1.Director = DirectorType.ToStart
                Else
                    T1.Director = DirectorType.ToEnd
                End If
                E1 = T1

            End If
            ' Writes the same object back at its own index; the order is unchanged.
            _Shapes.RemoveAt(I)
            _Shapes.Insert(I, E1)
        Next

        ' Splits the sorted list: notches are gathered for reattachment, end-type shapes lose all
        ' their notches first so attachment is rebuilt from nothing on every sort, and other
        ' shapes are left where they are in _Shapes.
        For I = 0 To _Shapes.Count - 1
            E1 = _Shapes(I)
            If E1.Type = ShapeType.Notch Then
                SL1.Add(E1)
            ElseIf E1.Type = ShapeType.EndCut _
                    Or E1.Type = ShapeType.Sit _
                    Or E1.Type = ShapeType.ThreePly _
                    Or E1.Type = ShapeType.Trevet Then
                '将两端向圆管内缩来计算与内缩后的切割边交线的弓型开口，避免在线上求交
                '如果超过原切割边就会有异常
                E1.DeleteNotch(-1)
                SL2.Add(E1)
            Else
                Temp_Arr.Add(E1)
            End If
        Next
        ' Reattachment needs at least one notch and one end-type shape. With exactly one end-type
        ' shape every notch goes to it; otherwise notches are matched against the pairs (0,1),
        ' (2,3) and so on, and with an odd count the last end-type shape belongs to no pair.
        If SL1.Count > 0 And SL2.Count > 0 Then
            For Each N1 In SL1
                If SL2.Count = 1 Then
                    E1 = SL2(0)
                    E1.AddNotchToMe(N1)
                Else
                    ' For each pair, D1 is the second GetMaxpAndMinp point of the ToStart member
                    ' and D2 the first point of the ToEnd member; a notch strictly between them
                    ' goes to whichever member shares its Director, and the first such pair wins.
                    ' A notch that fits no pair, or lies exactly on D1 or D2, is attached to
                    ' nothing.
                    For J = 0 To SL2.Count - 2 Step 2
                        EE2 = SL2(J)
                        LA = EE2.GetMaxpAndMinp
                        PP1 = LA(1)
                        D1 = PP1.Dis
                        EE3 = SL2(J + 1)
                        LA = EE3.GetMaxpAndMinp
                        PP1 = LA(0)
                        D2 = PP1.Dis
                        If N1.Director = EE2.Director Then
                            If N1.DisWithStart > D1 And N1.DisWithStart < D2 Then
                                EE2.AddNotchToMe(N1)
                                Exit For
                            End If
                        ElseIf N1.Director = EE3.Director Then
                            If N1.DisWithStart > D1 And N1.DisWithStart < D2 Then
                                EE3.AddNotchToMe(N1)
                                Exit For
                            End If
                        End If
                    Next
                End If

            Next

        End If
        ' An odd count of end-type shapes leaves one without a partner; the message appears only
        ' when the caller passed CheckCut, and the sort and numbering stand either way.
        If CordNo Mod 2 = 1 And CheckCut = True Then

            MsgBox(General.MyLanguage.GetString(6, 12, 1), MsgBoxStyle.Information, General.MyLanguage.GetString(6, 12, 0))
        End If
    End Sub
    ''' <summary>
    ''' Sorts first, which also renumbers directions and rebuilds notch attachment. Since the sort
    ''' makes the first end-type shape ToStart, the result is the first end-type shape in axial
    ''' order, or Nothing when there is none. The object returned is the list's own entry, so a
    ''' caller that moves it changes this pipe; PushDistanceWithPipe copies it before shifting it.
    ''' </summary>
    Public ReadOnly Property GetStartEndCut() As xEndcut
        Get
            Dim EE As xEndcut = Nothing
            Dim EE2 As xEndcut = Nothing
            Dim Eb As xPipeShape
            ShapesSort()
            For Each Eb In _Shapes
                If Eb.Type = ShapeType.EndCut Or Eb.Type = ShapeType.Sit Or Eb.Type = ShapeType.ThreePly Or Eb.Type = ShapeType.Trevet Then
                    EE = Eb
                    If EE.Director = DirectorType.ToStart Then
                        Exit For
                    End If
                End If
            Next
            If Not EE Is Nothing Then
                If EE.Type = ShapeType.EndCut Then
                    EE2 = New xEndcut(EE)
                ElseIf EE.Type = ShapeType.Sit Then
                    EE2 = New xSit(EE)
                ElseIf EE.Type = ShapeType.ThreePly Then
                    EE2 = New xThreeply(EE)
                ElseIf EE.Type = ShapeType.Trevet Then
                    EE2 = New xTrevet(EE)
                End If
            End If
            Return EE
        End Get
    End Property
    ''' <summary>
    ''' After the sort, picks the last end-type shape facing ToEnd, that is the last even-numbered
    ''' one: with three end cuts it is the second. It returns a new object built from that shape by
    ''' its type's constructor rather than the list entry, and Nothing when fewer than two end-type
    ''' shapes exist.
    ''' </summary>
    Public ReadOnly Property GetEndEndCut() As xEndcut
        Get
            Dim EE As xEndcut
            Dim Eb As xPipeShape
            Dim EE2 As xEndcut = Nothing
            ShapesSort()
            For Each Eb In _Shapes
                If Eb.Type = ShapeType.EndCut Or Eb.Type = ShapeType.Sit Or Eb.Type = ShapeType.ThreePly Or Eb.Type = ShapeType.Trevet Then
                    EE = Eb
                    If EE.Director = DirectorType.ToEnd Then
                        EE2 = EE
                    End If
                End If
            Next
            If Not EE2 Is Nothing Then
                EE = EE2
                If EE.Type = ShapeType.EndCut Then
                    EE2 = New xEndcut(EE)
                ElseIf EE.Type = ShapeType.Sit Then
                    EE2 = New xSit(EE)
                ElseIf EE.Type = ShapeType.ThreePly Then
                    EE2 = New xThreeply(EE)
                ElseIf EE.Type = ShapeType.Trevet Then
                    EE2 = New xTrevet(EE)
                End If
            End If
            Return EE2
        End Get
    End Property

    ''' <summary>
    ''' Header lines use KEY:value form and are followed by each shape's own block from its
    ''' ToStrings, in the current list order, which is not sorted here. Length and ID are not
    ''' written; a reloaded pipe gets its length back from its end cuts through the Length getter.
    ''' </summary>
    Public Function ToStrings() As ArrayList
        Dim RefS As New ArrayList
        Dim Ep As New xPipeShape(114.3, 5, Math.PI / 2, 0)
        RefS.Add("START_PIPE")
        RefS.Add("NAME:" & _Name)
        RefS.Add("OUTDIAMETER:" & _OutsideDiameter.ToString)
        RefS.Add("THICKNESS:" & _Thickness.ToString)
        RefS.Add("MATERIAL:" & _Material.Name)
        RefS.Add("QUANTITY:" & _Quantity.ToString)
        RefS.Add("WORKER:" & _Worker)
        RefS.Add("NOTE:" & Note)
        For Each Ep In _Shapes
            RefS.AddRange(Ep.ToStrings)
        Next
        RefS.Add("END_PIPE")
        Return RefS
    End Function

    ''' <summary>
    ''' Line-driven reader for the ToStrings format. A START_ marker opens a buffer that collects
    ''' every line, marker included, until the matching END_ marker; then a shape is built from
    ''' fixed constructor values and its own FromStrings fills it from the buffer. Lines outside any
    ''' block are parsed as KEY:value for the pipe, and START_PIPE, END_PIPE or unknown keys have no
    ''' effect.
    ''' </summary>
    Public Sub FromStrings(ByVal Strs As ArrayList)
        Dim LastKey As String = ""
        Dim SA1 As New ArrayList

        Dim EE As xEndcut
        Dim PPN As xNotch
        Dim O As xOpen
        Dim PEN As xPenetration
        Dim SS As xSit
        Dim TT As xThreeply
        Dim TR As xTrevet
        Dim Sp() As String
        Dim S As String
        ' Existing shapes are dropped before reading, so afterwards the list holds only the shapes
        ' found in Strs.
        _Shapes.Clear()
        For Each S In Strs
            Select Case S
                Case "START_ENDCUT"
                    SA1 = New ArrayList
                    SA1.Add(S)
                    LastKey = "ENDCUT"
                Case "END_ENDCUT"
                    SA1.Add(S)
                    LastKey = ""
                    EE = New xEndcut(114.3, 5, Math.PI / 2, 0, 0)
                    EE.FromStrings(SA1)
                    _Shapes.Add(EE)
                Case "START_NOTCH"
                    SA1 = New ArrayList
                    SA1.Add(S)
                    LastKey = "NOTCH"
                Case "END_NOTCH"
                    SA1.Add(S)
                    LastKey = ""
                    PPN = New xNotch(114.3, 5, Math.PI / 2, 100, 10, DirectorType.ToStart)
                    PPN.FromStrings(SA1)
                    _Shapes.Add(PPN)
                Case "START_OPEN"
                    SA1 = New ArrayList
                    SA1.Add(S)
                    LastKey = "OPEN"
                Case "END_OPEN"
                    SA1.Add(S)
                    LastKey = ""
                    O = New xOpen(114.3, 5, Math.PI / 2, 200, 0)
                    O.FromStrings(SA1)
                    _Shapes.Add(O)
                Case "START_PENETRATION"
                    SA1 = New ArrayList
                    SA1.Add(S)
                    LastKey = "PENETRATION"
                Case "END_PENETRATION"
                    SA1.Add(S)
                    LastKey = ""
                    PEN = New xPenetration(114.3, 5, Math.PI / 2, 200, PenetrationType.Sit, 114.3, 5, Math.PI / 2, 0)
                    PEN.FromStrings(SA1)
                    _Shapes.Add(PEN)
                Case "START_SIT"
                    SA1 = New ArrayList
                    SA1.Add(S)
                    LastKey = "SIT"
                Case "END_SIT"
                    SA1.Add(S)
                    LastKey = ""
                    SS = New xSit(114.3, 5, Math.PI / 2, 0, PenetrationType.Sit, 114.3, 5, Math.PI / 2, 0)
                    SS.FromStrings(SA1)
                    _Shapes.Add(SS)
                Case "START_THREEPLY"
                    SA1 = New ArrayList
                    SA1.Add(S)
                    LastKey = "THREEPLY"
                Case "END_THREEPLY"
                    SA1.Add(S)
                    LastKey = ""
                    TT = New xThreeply(114.3, 5, Math.PI / 2, 0, 2.0943951023931953, 2.0943951023931953)
                    TT.FromStrings(SA1)
                    _Shapes.Add(TT)
                Case "START_TREVET"
                    SA1 = New ArrayList
                    SA1.Add(S)
                    LastKey = "TREVET"
                Case "END_TREVET"
                    SA1.Add(S)
                    LastKey = ""
                    TR = New xTrevet(114.3, 5, Math.PI / 2, 0, 114.3, 5, 114.3, 5, 1.0471975511965976, Math.PI / 2, 0, 0, 0)
                    TR.FromStrings(SA1)
                    _Shapes.Add(TR)
                Case "START_FLOWER"
                    SA1 = New ArrayList
                    SA1.Add(S)
                    LastKey = "FLOWER"
                Case "END_FLOWER"
                    SA1.Add(S)
                    LastKey = ""
                    Dim FL As New xFlower(114.3, 5, Math.PI / 2, 200)
                    FL.FromStrings(SA1)
                    _Shapes.Add(FL)
                ' LastKey is non-empty only inside a shape block, so a shape's own KEY:value lines
                ' go to its buffer and never reach the pipe fields below.
                Case Else
                    If LastKey = "" Then
                        Sp = Split(S, ":")
                        Select Case Sp(0)
                            Case "NAME"
                                If Sp.Count > 1 Then _Name = Sp(1)
                            Case "OUTDIAMETER"
                                ' Goes through the OutsideDiameter setter, and THICKNESS through
                                ' its setter; when the header lines come before the shape blocks,
                                ' as ToStrings writes them, the list is still empty and only the
                                ' pipe's sizes change. Val reads the leading number, so unreadable
                                ' text arrives as 0 and the setter's rules decide what happens.
                                If Sp.Count > 1 Then OutsideDiameter = (Val(Sp(1)))
                            Case "THICKNESS"
                                If Sp.Count > 1 Then Thickness = (Val(Sp(1)))
                            Case "MATERIAL"
                                If Sp.Count > 1 Then _Material = General.NameToMaterial(Sp(1))
                            Case "QUANTITY"
                                ' Val followed by Int truncates, so 3.7 reads as 3 and non-numeric
                                ' text as 0; the field is written directly, so a negative value is
                                ' kept rather than clamped.
                                If Sp.Count > 1 Then _Quantity = CInt(Int(Val(Sp(1))))
                            Case "ROTATION"
                                If Sp.Count > 1 Then
                                End If
                            Case "DISTANCE_FROM_SP"
                                If Sp.Count > 1 Then
                                End If
                            Case "WORKER"
                                If Sp.Count > 1 Then _Worker = (Sp(1))
                            Case "NOTE"
                                ' Mid keeps everything after the first "NOTE:", so a note with
                                ' colons such as "NOTE:a:b" reads back as "a:b" rather than only
                                ' Sp(1).
                                If Sp.Count > 1 Then Note = Mid(S, Len("NOTE:") + 1)
                        End Select
                    Else
                        SA1.Add(S)
                    End If
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Returns a reversed copy and leaves Me untouched: the copy is sorted, each of its shapes is
    ''' rebuilt through its type's constructor and told to Reverse, and the new list replaces the
    ''' copy's shapes. The list keeps its pre-reverse order and unlisted types are dropped, so
    ''' callers such as AutoNestWithPipe run ShapesSort on the result before using it.
    ''' </summary>
    Public Function Reverse() As xPipe
        Dim Na As New xPipe(Me)
        Dim SA As New ArrayList
        Dim Ep As xPipeShape
        Na.ShapesSort()
        For Each Ep In Na.Shapes
            Select Case Ep.Type
                Case ShapeType.EndCut
                    Dim E As New xEndcut(Ep)
                    E.Reverse()
                    SA.Add(E)
                Case ShapeType.Notch
                    Dim N As New xNotch(Ep)
                    N.Reverse()
                    SA.Add(N)
                Case ShapeType.Open
                    Dim O As New xOpen(Ep)
                    O.Reverse()
                    SA.Add(O)
                Case ShapeType.Penetration
                    Dim P As New xPenetration(Ep)
                    P.Reverse()
                    SA.Add(P)
                Case ShapeType.Shape
                    Ep = New xPipeShape(Ep)
                    Ep.Reverse()
                    SA.Add(Ep)
                Case ShapeType.Sit
                    Dim S As New xSit(Ep)
                    S.Reverse()
                    SA.Add(S)
                Case ShapeType.ThreePly
                    Dim T As New xThreeply(Ep)
                    T.Reverse()
                    SA.Add(T)
                Case ShapeType.Trevet
                    Dim T As New xTrevet(Ep)
                    T.Reverse()
                    SA.Add(T)
                Case ShapeType.FLower
                    Dim F As New xFlower(Ep)
                    F.Reverse()
                    SA.Add(F)
            End Select
        Next
        Na.Shapes = SA
        Return Na
    End Function
    '以起点为参考点，获取长度
    Public Function GetLength() As Double
        ' Starts from sentinels of plus and minus 1.0E+200 so any real outline point replaces
        ' them, then widens the minimum and maximum Dis over the outer and inner bevel outlines of
        ' every end-cut shape that returns exactly two lists. The span does not depend on where
        ' the axis origin is: cuts whose outlines reach exactly 0 and 1000 give 1000.
        Dim MyMin As New xPipePoint(0, 1.0E+200)
        Dim MyMax As New xPipePoint(0, -1.0E+200)
        Dim PS As xPipeShape
        Dim Pp As xPipePoint

        For Each PS In Shapes
            If PS.IsEndCut = True Then
                Dim LA As ArrayList = PS.OutPutLinesWithBevel(0.03490658503988659, 2, 0)
                If LA.Count = 2 Then
                    Dim LB As ArrayList = LA(0)
                    Dim LC As ArrayList = LA(1)
                    For Each Pp In LB
                        If Pp.Dis > MyMax.Dis Then MyMax = Pp
                        If Pp.Dis < MyMin.Dis Then MyMin = Pp
                    Next
                    For Each Pp In LC
                        If Pp.Dis > MyMax.Dis Then MyMax = Pp
                        If Pp.Dis < MyMin.Dis Then MyMin = Pp
                    Next
                End If
            End If
        Next
        Return MyMax.Dis - MyMin.Dis
    End Function
    '获取杆件上所有与弯头相交的端切割线组成的最端点
    Public Function GetMinp() As xPipePoint
        ' Returns the point object itself, so the caller also gets its Ang; with no end-cut
        ' outline the sentinel xPipePoint(0, 1.0E+200) comes back.
        Dim MyMinp As New xPipePoint(0, 1.0E+200)
        Dim Ep As xPipeShape
        Dim Pp As xPipePoint
        For Each Ep In _Shapes
            If Ep.IsEndCut = True Then
                Dim A As ArrayList = Ep.OutPutLinesWithBevel(0.03490658503988659, 2, 0)
                If A.Count = 2 Then
                    Dim Ba As ArrayList = A(0)
                    Dim Ca As ArrayList = A(1)
                    For Each Pp In Ba
                        If Pp.Dis < MyMinp.Dis Then MyMinp = Pp
                    Next
                    For Each Pp In Ca
                        If Pp.Dis < MyMinp.Dis Then MyMinp = Pp
                    Next
                End If
            End If
        Next
        Return MyMinp
    End Function
    '获取杆件上所有与弯头相交的端切割线组成的最端点
    Public Function GetMaxp() As xPipePoint
        ' Mirrors GetMinp; with no end-cut outline the result is xPipePoint(0, -1.0E+200), whose
        ' Dis would swamp the move arithmetic in GetAddPipeToMeStatus.
        Dim MyMaxp As New xPipePoint(0, -1.0E+200)
        Dim Ep As xPipeShape
        Dim Pp As xPipePoint
        For Each Ep In _Shapes
            If Ep.IsEndCut = True Then
                Dim A As ArrayList = Ep.OutPutLinesWithBevel(0.03490658503988659, 2, 0)
                If A.Count = 2 Then
                    Dim Ba As ArrayList = A(0)
                    Dim Ca As ArrayList = A(1)
                    For Each Pp In Ba
                        If Pp.Dis > MyMaxp.Dis Then MyMaxp = Pp
                    Next
                    For Each Pp In Ca
                        If Pp.Dis > MyMaxp.Dis Then MyMaxp = Pp
                    Next
                End If
            End If
        Next
        Return MyMaxp
    End Function

    '对能够进行的所有节点方式，依次计算获取这时杆件与原弯头之间的邻近距离
    Public Function AutoNestWithPipe(ByRef Np As xPipe) As ArrayList
        Dim L1 As New ArrayList
        Dim Ed1 As xEndcut
        Dim D1 As Double = 0, D2 As Double = 0, D3 As Double = 0
        Dim MinD As Double
        Dim Np1 As xPipe
        ' D1 and D2 are the GetLength values of Np's start and end cuts, and their difference sets
        ' the tolerance below; both lookups also sort Np in place.
        Ed1 = Np.GetStartEndCut
        D1 = Ed1.GetLength()
        Ed1 = Np.GetEndEndCut
        D2 = Ed1.GetLength()
        Np1 = Np.Reverse()
        Np1.ShapesSort()
        Dim PP1 As xPipePoint, PP2 As xPipePoint
        Dim PP3 As xPipePoint, PP4 As xPipePoint
        ' Four trial joins, coded by Me's end (E) or start (S) followed by Np's: PP1 is Me's end
        ' against Np's start (ES), PP2 Me's end against the start of Np's reversed copy (EE), PP3
        ' the reversed copy's end against Me's start (SS), PP4 Np's end against Me's start (SE).
        PP1 = PushDistanceWithPipe(Np)
        PP2 = PushDistanceWithPipe(Np1)
        PP3 = Np1.PushDistanceWithPipe(Me)
        PP4 = Np.PushDistanceWithPipe(Me)
        ' D3 / 10 is the tolerance for the preferred joins and MinD is the largest absolute push
        ' of the four. Example: D1 100 and D2 160 give a tolerance of 6, so with MinD 52 an
        ' absolute PP1.Dis of 48 is close enough for ES.
        D3 = Math.Abs(D2 - D1)
        MinD = Math.Max(Math.Max(Math.Abs(PP1.Dis), Math.Abs(PP2.Dis)), Math.Max(Math.Abs(PP3.Dis), Math.Abs(PP4.Dis)))
        ' When Np's start cut measures shorter, ES and then SS are preferred within the tolerance,
        ' and EE or SE only when they equal MinD exactly; otherwise the preference flips. Equal D1
        ' and D2 make the tolerance 0, so then only the exact ES and SS tests can match. With no
        ' match the list stays empty and GetAddPipeToMeStatus returns an empty table for it.
        If D1 < D2 Then
            If Math.Abs(Math.Abs(PP1.Dis) - MinD) < D3 / 10 Then
                L1.Add("ES")
                L1.Add(PP1.Ang)
                L1.Add(PP1.Dis)
            ElseIf Math.Abs(Math.Abs(PP3.Dis) - MinD) < D3 / 10 Then
                L1.Add("SS")
                L1.Add(PP3.Ang)
                L1.Add(PP3.Dis)
            ElseIf Math.Abs(PP2.Dis) = MinD Then
                L1.Add("EE")
                L1.Add(PP2.Ang)
                L1.Add(PP2.Dis)
            ElseIf Math.Abs(PP4.Dis) = MinD Then
                L1.Add("SE")
                L1.Add(PP4.Ang)
                L1.Add(PP4.Dis)
            End If
        Else
            If Math.Abs(Math.Abs(PP2.Dis) - MinD) < D3 / 10 Then
                L1.Add("EE")
                L1.Add(PP2.Ang)
                L1.Add(PP2.Dis)
            ElseIf Math.Abs(Math.Abs(PP4.Dis) - MinD) < D3 / 10 Then
                L1.Add("SE")
                L1.Add(PP4.Ang)
                L1.Add(PP4.Dis)
            ElseIf Math.Abs(PP1.Dis) = MinD Then
                L1.Add("ES")
                L1.Add(PP1.Ang)
                L1.Add(PP1.Dis)
            ElseIf Math.Abs(PP3.Dis) = MinD Then
                L1.Add("SS")
                L1.Add(PP3.Ang)
                L1.Add(PP3.Dis)
            End If
        End If

        ' When a case matched, the list holds code, angle and distance, the three entries
        ' GetAddPipeToMeStatus reads as Na(0), Na(1) and Na(2).
        Return L1
    End Function
    '假定与另一个杆件相接，以Me为参考，获取另一个杆件插入的夹角与相交餘量
    Public Function PushDistanceWithPipe(ByRef Np As xPipe) As xPipePoint
        Dim RefP As New xPipePoint(0, 0)
        Dim Ee1, Ns As xEndcut
        Dim Pa1, Pa2 As xPipePoint
        Dim Pp1, Pp2 As xPipePoint
        Dim LA, LB As ArrayList
        ' Both pipes need end-type shapes: GetEndEndCut returns Nothing with fewer than two, and
        ' the next line then throws a NullReferenceException; the same holds for Np's start cut
        ' further down.
        Ee1 = GetEndEndCut()
        LA = Ee1.GetMaxpAndMinp
        Pa1 = LA(0)
        Pa2 = LA(1)
        ' GetStartEndCut hands back Np's own shape, so it is rebuilt through its type's
        ' constructor before DisWithStart is changed, which leaves Np as it was.
        Ns = Np.GetStartEndCut
        If Ns.Type = ShapeType.Sit Then
            Ns = New xSit(Ns)
        ElseIf Ns.Type = ShapeType.ThreePly Then
            Ns = New xThreeply(Ns)
        ElseIf Ns.Type = ShapeType.Trevet Then
            Ns = New xTrevet(Ns)
        Else
            Ns = New xEndcut(Ns)
        End If
        LB = Ns.GetMaxpAndMinp
        Pp1 = LB(0)
        Pp2 = LB(1)
        ' Shifts the copy so its second extreme point lands on the first extreme point of Me's end
        ' cut: with Pa1.Dis 1000 and Pp2.Dis 30, DisWithStart grows by 970.
        ' AutoPushWithAnotherEndCut then reports the angle and distance as an xPipePoint.
        Ns.DisWithStart = Ns.DisWithStart - (Pp2.Dis - Pa1.Dis)
        RefP = Ee1.AutoPushWithAnotherEndCut(Ns)
        Return RefP
    End Function
    '计算在什么状态下添加另一个杆件会是最合适的
    '另一个管只能以OS及ES连接，而弯头则不能，所以只计算在弯头上添加OS管及在另一个管上添加ES管的情况
    Public Function GetAddPipeToMeStatus(ByRef Np As xPipe, ByVal Na As ArrayList, Optional ByVal PipeSpace As Double = 10) As Hashtable
        Dim H As New Hashtable
        Dim Pa1, Pa2 As xPipePoint
        Dim Np1, M1, Np2 As xPipe
        Np2 = Nothing
        ' Na is AutoNestWithPipe's result; anything other than three entries, or an unknown code,
        ' returns an empty table. Np1 and M1 are working copies of the two pipes.
        If Na.Count = 3 Then
            Np1 = New xPipe(Np)
            M1 = New xPipe(Me)
            Select Case Na(0)
                ' In each case one pipe stays put with rotation and move 0, and the other gets
                ' Na(1) as its rotation and a computed move; IPREV is True exactly in the EE and
                ' SS cases, which measure on Np's reversed copy, and MEREV is False in every case.
                Case "ES"
                    Pa1 = GetMaxp()
                    Pa2 = Np1.GetMinp
                    H.Add("MEREV", False)
                    H.Add("MEROT", 0)
                    H.Add("MEMOV", 0)
                    H.Add("IPREV", False)
                    H.Add("IPROT", Na(1))
                    ' Move = (Pa2.Dis - Pa1.Dis - push) + PipeSpace: with Me's far end at 1000,
                    ' Np's near end at 0, a push of 12 and the default gap of 10, 0 - 1000 - 12 +
                    ' 10 = -1002.
                    H.Add("IPMOV", (Pa2.Dis - Pa1.Dis - Na(2)) + PipeSpace)
                Case "EE"
                    Np2 = Np1.Reverse()
                    Pa1 = GetMaxp()
                    Pa2 = Np2.GetMinp
                    H.Add("MEREV", False)
                    H.Add("MEROT", 0)
                    H.Add("MEMOV", 0)
                    H.Add("IPREV", True)
                    H.Add("IPROT", Na(1))
                    H.Add("IPMOV", (Pa2.Dis - Pa1.Dis - Na(2)) + PipeSpace)
                Case "SS"
                    Np2 = Np1.Reverse
                    Pa1 = Np2.GetMaxp
                    Pa2 = M1.GetMinp
                    H.Add("MEREV", False)
                    H.Add("MEROT", Na(1))
                    H.Add("MEMOV", (Pa2.Dis - Pa1.Dis - Na(2)) + PipeSpace)
                    H.Add("IPREV", True)
                    H.Add("IPROT", 0)
                    H.Add("IPMOV", 0)
                Case "SE"
                    Np2 = Np1
                    Pa1 = Np2.GetMaxp()
                    Pa2 = M1.GetMinp
                    H.Add("MEREV", False)
                    H.Add("MEROT", Na(1))
                    H.Add("MEMOV", (Pa2.Dis - Pa1.Dis - Na(2)) + PipeSpace)
                    H.Add("IPREV", False)
                    H.Add("IPROT", 0)
                    H.Add("IPMOV", 0)
            End Select
        End If
        Return H
    End Function

    ''' <summary>
    ''' Draws the flat development straight into the drawing, one DrawMe per polyline from
    ''' ToPolylines, without blocks.
    ''' </summary>
    Public Sub DrawMe_1(ByRef DrawBox As vdFramedControl, Optional ByVal ShowBevel As Boolean = False)
        Dim LA As New ArrayList
        Dim C As xPolyline
        LA = ToPolylines(ShowBevel)
        For Each C In LA
            C.DrawMe(DrawBox)
        Next
    End Sub
    ''' <summary>
    ''' Block-based drawing of the flat development. Each group from ToPolylinesForBlock becomes a
    ''' block named after its leading shape's ToString, or CENTER_LINES when that leader has Type 0;
    ''' an existing block of that name is emptied and refilled, a new one gets origin (0,0,0), and
    ''' an insert at the origin is added to the active layout.
    ''' </summary>
    Public Sub DrawMe(ByRef DrawBox As vdFramedControl, Optional ByVal ShowBevel As Boolean = False)
        Dim LB As New ArrayList, B1 As vdBlock
        Dim BS As Boolean = False
        Dim LA As ArrayList
        Dim B0 As vdBlock
        Dim C As xPolyline
        LB = ToPolylinesForBlock(ShowBevel)
        B1 = Nothing
        For Each LA In LB
            Dim Ps As xPipeShape = LA(0)
            Dim Sn As String
            If Ps.Type = 0 Then
                Sn = "CENTER_LINES"
            Else
                Sn = Ps.ToString
            End If
            BS = False
            ' Linear search by name; shapes with the same ToString text share one block, and the
            ' group drawn last decides what it contains.
            For Each B0 In DrawBox.BaseControl.ActiveDocument.Blocks
                If B0.Name = Sn Then
                    B1 = B0
                    BS = True
                    Exit For
                End If
            Next
            If BS = False Then
                B1 = DrawBox.BaseControl.ActiveDocument.Blocks.Add(Sn)
                B1.Origin = New gPoint(0, 0, 0)
            Else
                B1.Entities.RemoveAll()
            End If
            ' Removes the leading shape so only drawable polylines remain; this edits the group
            ' list that ToPolylinesForBlock just built.
            LA.RemoveAt(0)
            For Each C In LA
                C.DrawToBlock(DrawBox, B1)
            Next
            ' A new insert is added on every call even when the block was reused, so drawing twice
            ' places two inserts per block in the layout.
            Dim In1 As New vdInsert
            In1.InsertionPoint = New gPoint(0, 0, 0)
            In1.Block = B1
            In1.ToolTip = Sn & " (FreePIPE)"
            In1.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
            In1.setDocumentDefaults()
            DrawBox.BaseControl.ActiveDocument.ActiveLayOut.Entities.AddItem(In1)
        Next
    End Sub

    ''' <summary>
    ''' Draws the merged OUT, IN and SHAPE lines from To3DLines directly, one DrawMe per line.
    ''' </summary>
    Public Sub Draw3D_1(ByRef DrawBox As vdFramedControl, Optional ByVal ShowBevel As Boolean = False)
        Dim LA As ArrayList
        Dim C As xLine
        LA = To3DLines(ShowBevel)
        For Each C In LA
            C.DrawMe(DrawBox)
        Next
    End Sub
    ''' <summary>
    ''' Returns the block named after the pipe. If one already exists it is returned as found,
    ''' without being rebuilt from the current shapes; otherwise it is created and filled with one
    ''' insert per shape, each pointing to a sub-block named pipe name, dash, shape ToString, built
    ''' from To3DLinesForBlock with bevels shown by default.
    ''' </summary>
    Public Function CreateToBlock(ByRef DrawBox As vdFramedControl, Optional ByVal ShowBevel As Boolean = True) As vdBlock
        Dim LB As New ArrayList, B1 As vdBlock
        Dim BS As Boolean = False
        Dim LA As ArrayList
        Dim B0 As vdBlock
        Dim C As xLine
        BS = False
        B1 = Nothing
        For Each B0 In DrawBox.BaseControl.ActiveDocument.Blocks
            If B0.Name = Name Then
                B1 = B0
                BS = True
                Exit For
            End If
        Next
        If BS = False Then
            B1 = DrawBox.BaseControl.ActiveDocument.Blocks.Add(Name)
            B1.Origin = New gPoint(0, 0, 0)
            LB = To3DLinesForBlock(ShowBevel)
            Dim B2 As vdBlock = Nothing
            For Each LA In LB
                Dim Ps As xPipeShape = LA(0)
                Dim Sn As String
                Sn = Name & "-" & Ps.ToString
                BS = False
                For Each B0 In DrawBox.BaseControl.ActiveDocument.Blocks
                    If B0.Name = Sn Then
                        B2 = B0
                        BS = True
                        Exit For
                    End If
                Next
                If BS = False Then
                    B2 = DrawBox.BaseControl.ActiveDocument.Blocks.Add(Sn)
                    B2.Origin = New gPoint(0, 0, 0)
                Else
                    B2.Entities.RemoveAll()
                End If
                LA.RemoveAt(0)
                For Each C In LA
                    C.DrawToBlock(DrawBox, B2)
                Next
                Dim In1 As New vdInsert
                In1.InsertionPoint = New gPoint(0, 0, 0)
                In1.Block = B2
                In1.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
                In1.setDocumentDefaults()
                ' Sub-block inserts go into the pipe's block rather than the layout, so the
                ' returned block can be placed as a single unit.
                B1.Entities.AddItem(In1)
            Next
        End If
        Return B1
    End Function
    ''' <summary>
    ''' Same block pattern as DrawMe applied to the 3D line groups from To3DLinesForBlock; the block
    ''' names are the bare shape ToString, unlike the pipe-prefixed names in CreateToBlock.
    ''' </summary>
    Public Sub Draw3D(ByRef DrawBox As vdFramedControl, Optional ByVal ShowBevel As Boolean = False)
        Dim LB As New ArrayList, B1 As vdBlock
        Dim BS As Boolean = False
        Dim LA As ArrayList
        Dim B0 As vdBlock
        Dim C As xLine
        LB = To3DLinesForBlock(ShowBevel)
        B1 = Nothing
        For Each LA In LB
            Dim Ps As xPipeShape = LA(0)
            Dim Sn As String
            Sn = Ps.ToString
            BS = False
            For Each B0 In DrawBox.BaseControl.ActiveDocument.Blocks
                If B0.Name = Sn Then
                    B1 = B0
                    BS = True
                    Exit For
                End If
            Next
            If BS = False Then
                B1 = DrawBox.BaseControl.ActiveDocument.Blocks.Add(Sn)
                B1.Origin = New gPoint(0, 0, 0)
            Else
                B1.Entities.RemoveAll()
            End If
            LA.RemoveAt(0)
            For Each C In LA
                C.DrawToBlock(DrawBox, B1)
            Next
            Dim In1 As New vdInsert
            In1.InsertionPoint = New gPoint(0, 0, 0)
            In1.Block = B1
            In1.ToolTip = Sn & " (FreePIPE)"
            In1.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
            In1.setDocumentDefaults()
            DrawBox.BaseControl.ActiveDocument.ActiveLayOut.Entities.AddItem(In1)
        Next
    End Sub
    ''' <summary>
    ''' Direct-drawing counterpart of DrawCuttingLines, using the merged list from ToCuttingLines.
    ''' </summary>
    Public Sub DrawCuttingLines_1(ByRef DrawBox As vdFramedControl, ByRef Gt As xGcodeType, Optional ByVal LeadInLen As Double = 8, Optional ByVal LeadOutLen As Double = 8)
        Dim LA As New ArrayList
        Dim C As xLine
        LA = ToCuttingLines(Gt, LeadInLen, LeadOutLen)
        For Each C In LA
            C.DrawMe(DrawBox)
        Next
    End Sub
    ''' <summary>
    ''' One block per shape for the cutting paths from ToCuttingLinesForBlock; blocks are named by
    ''' the shape's ToString just as in DrawMe and Draw3D, so drawing here empties and refills a
    ''' block of the same name made by those methods.
    ''' </summary>
    Public Sub DrawCuttingLines(ByRef DrawBox As vdFramedControl, ByRef Gt As xGcodeType, Optional ByVal LeadInLen As Double = 8, Optional ByVal LeadOutLen As Double = 8)
        Dim LB As New ArrayList, B1 As vdBlock
        Dim BS As Boolean = False
        Dim LA As ArrayList
        Dim B0 As vdBlock
        Dim C As xLine
        LB = ToCuttingLinesForBlock(Gt, LeadInLen, LeadOutLen)
        B1 = Nothing
        For Each LA In LB
            Dim Ps As xPipeShape = LA(0)
            Dim Sn As String
            Sn = Ps.ToString()
            BS = False
            For Each B0 In DrawBox.BaseControl.ActiveDocument.Blocks
                If B0.Name = Sn Then
                    B1 = B0
                    BS = True
                    Exit For
                End If
            Next
            If BS = False Then
                B1 = DrawBox.BaseControl.ActiveDocument.Blocks.Add(Sn)
                B1.Origin = New gPoint(0, 0, 0)
            Else
                B1.Entities.RemoveAll()
            End If
            LA.RemoveAt(0)
            For Each C In LA
                C.DrawToBlock(DrawBox, B1)
            Next
            Dim In1 As New vdInsert
            In1.InsertionPoint = New gPoint(0, 0, 0)
            In1.Block = B1
            In1.ToolTip = Sn & " (FreePIPE)"
            In1.SetUnRegisterDocument(DrawBox.BaseControl.ActiveDocument)
            In1.setDocumentDefaults()
            DrawBox.BaseControl.ActiveDocument.ActiveLayOut.Entities.AddItem(In1)
        Next
    End Sub
    '输出所有切割线
    'LeadInLen只有在小于端切相交线的弧长0.5跨度的弧长的情况下才会有效，否则就会犯规
    Public Function ToCuttingLines(ByRef Gt As xGcodeType, Optional ByVal LeadInLen As Double = 8, Optional ByVal LeadOutLen As Double = 8) As ArrayList
        Dim C1 As ArrayList
        Dim C2 As New ArrayList
        Dim I As Long
        ' Ob and Ib turn an angle into a point on the outer circle (radius OD / 2, 57.15 for the
        ' default pipe) and on the inner circle (OD / 2 - thickness, 52.15).
        Dim Ob As New xCircle(0, 0, OutsideDiameter / 2)
        Dim Ib As New xCircle(0, 0, OutsideDiameter / 2 - Thickness)
        Dim P, P0, P1, P2 As New xPoint(0, 0, 0)
        Dim PP, PP0, PP1, PP2 As New xPipePoint(0, 0)
        Dim LA, LB As ArrayList
        LA = New ArrayList
        LB = New ArrayList
        Dim L, L0 As New xLine(0, 0, 0, 0)
        Dim Pl As New xPolyline
        Dim Lt1, Lt2, Lt3 As New ArrayList
        Dim EA, SA As New ArrayList
        Dim RA As New ArrayList
        Dim Ps As xPipeShape
        ' Sorting first also reattaches notches to the end-type shapes, and standalone notches are
        ' then skipped below.
        ShapesSort()

        For Each Ps In _Shapes
            If Ps.Type <> ShapeType.Notch Then
                ' GetCuttingLines receives Gt's angle and length steps plus the lead-in and
                ' lead-out lengths; only results of exactly two point lists, outer then inner, are
                ' used.
                C1 = Ps.GetCuttingLines(New xPipePoint(0, 0), Gt.AngleStp, Gt.LenStp, LeadInLen, LeadOutLen, 0)
                If C1.Count = 2 Then
                    C2.Add(C1)
                    LA = C1(0)
                    LB = C1(1)
                    PP0 = LA(0)
                    PP1 = LB(0)
                    P1 = Ob.AngToPoint(PP0.Ang)
                    P0 = Ib.AngToPoint(PP1.Ang)
                    L = New xLine(0, 0, 0, 0)
                    ' Each (Ang, Dis) point becomes a 3D point with X = Dis along the axis, Y =
                    ' minus the circle point's x and Z = its y, so the tube lies along the X axis.
                    ' This first SHAPE line joins the first outer point to the first inner point.
                    L.Sp = New xPoint(PP0.Dis, P1.X * -1, P1.Y)
                    L.Ep = New xPoint(PP1.Dis, P0.X * -1, P0.Y)
                    L.Layer = "SHAPE"
                    SA.Add(L)
                    ' For each step I: an OUT segment between outer points I-1 and I, an IN
                    ' segment between inner points I-1 and I, and a SHAPE segment joining outer
                    ' and inner point I. LB must hold at least as many points as LA, since it is
                    ' indexed by LA's count.
                    For I = 1 To LA.Count - 1
                        PP = PP0
                        PP0 = LA(I)
                        P = Ob.AngToPoint(PP.Ang)
                        P2 = New xPoint(PP.Dis, P.X * -1, P.Y)
                        P = Ob.AngToPoint(PP0.Ang)
                        P1 = New xPoint(PP0.Dis, P.X * -1, P.Y)
                        L = New xLine(0, 0, 0, 0)
                        L.Sp = P2
                        L.Ep = P1
                        L.Layer = "OUT"
                        EA.Add(L)

                        PP = PP1
                        PP1 = LB(I)
                        P = Ib.AngToPoint(PP.Ang)
                        P2 = New xPoint(PP.Dis, P.X * -1, P.Y)
                        P = Ib.AngToPoint(PP1.Ang)
                        P0 = New xPoint(PP1.Dis, P.X * -1, P.Y)
                        L = New xLine(0, 0, 0, 0)
                        L.Sp = P2
                        L.Ep = P0
                        L.Layer = "IN"
                        RA.Add(L)

                        P0 = P1
                        P2 = Ob.AngToPoint(PP0.Ang)
                        P1 = Ib.AngToPoint(PP1.Ang)
                        L = New xLine(0, 0, 0, 0)
                        L.Sp = New xPoint(PP0.Dis, P2.X * -1, P2.Y)
                        L.Ep = New xPoint(PP1.Dis, P1.X * -1, P1.Y)
                        L.Layer = "SHAPE"
                        SA.Add(L)
                    Next
                End If
            End If
        Next
        '将几个排序在一起，方便计算相对时间
        Lt1.AddRange(EA)
        Lt1.AddRange(RA)
        Lt1.AddRange(SA)
        Return Lt1
    End Function
    Public Function ToCuttingLinesForBlock(ByRef Gt As xGcodeType, Optional ByVal LeadInLen As Double = 8, Optional ByVal LeadOutLen As Double = 8) As ArrayList
        Dim C1 As ArrayList
        Dim C2 As New ArrayList
        Dim I As Long
        Dim Ob As New xCircle(0, 0, OutsideDiameter / 2)
        Dim Ib As New xCircle(0, 0, OutsideDiameter / 2 - Thickness)
        Dim P, P0, P1, P2 As New xPoint(0, 0, 0)
        Dim PP, PP0, PP1, PP2 As New xPipePoint(0, 0)
        Dim LA, LB As ArrayList
        LA = New ArrayList
        LB = New ArrayList
        Dim L, L0 As New xLine(0, 0, 0, 0)
        Dim Pl As New xPolyline
        Dim Lt1, Lt2, Lt3 As New ArrayList
        Dim EA, SA As New ArrayList
        Dim RA As New ArrayList
        Dim Ps As xPipeShape
        ShapesSort()

        For Each Ps In _Shapes
            ' The three layer lists are reset for every shape, so each group holds only its own
            ' shape's lines as shape, OUT lines, IN lines, SHAPE lines, the form DrawCuttingLines
            ' expects with the shape first.
            EA = New ArrayList
            RA = New ArrayList
            SA = New ArrayList
            If Ps.Type <> ShapeType.Notch Then
                C1 = Ps.GetCuttingLines(New xPipePoint(0, 0), Gt.AngleStp, Gt.LenStp, LeadInLen, LeadOutLen, 0)
                If C1.Count = 2 Then
                    C2.Add(C1)
                    LA = C1(0)
                    LB = C1(1)
                    PP0 = LA(0)
                    PP1 = LB(0)
                    P1 = Ob.AngToPoint(PP0.Ang)
                    P0 = Ib.AngToPoint(PP1.Ang)
                    L = New xLine(0, 0, 0, 0)
                    L.Sp = New xPoint(PP0.Dis, P1.X * -1, P1.Y)
                    L.Ep = New xPoint(PP1.Dis, P0.X * -1, P0.Y)
                    L.Layer = "SHAPE"
                    SA.Add(L)
                    For I = 1 To LA.Count - 1
                        PP = PP0
                        PP0 = LA(I)
                        P = Ob.AngToPoint(PP.Ang)
                        P2 = New xPoint(PP.Dis, P.X * -1, P.Y)
                        P = Ob.AngToPoint(PP0.Ang)
                        P1 = New xPoint(PP0.Dis, P.X * -1, P.Y)
                        L = New xLine(0, 0, 0, 0)
                        L.Sp = P2
                        L.Ep = P1
                        L.Layer = "OUT"
                        EA.Add(L)

                        PP = PP1
                        PP1 = LB(I)
                        P = Ib.AngToPoint(PP.Ang)
                        P2 = New xPoint(PP.Dis, P.X * -1, P.Y)
                        P = Ib.AngToPoint(PP1.Ang)
                        P0 = New xPoint(PP1.Dis, P.X * -1, P.Y)
                        L = New xLine(0, 0, 0, 0)
                        L.Sp = P2
                        L.Ep = P0
                        L.Layer = "IN"
                        RA.Add(L)

                        P0 = P1
                        P2 = Ob.AngToPoint(PP0.Ang)
                        P1 = Ib.AngToPoint(PP1.Ang)
                        L = New xLine(0, 0, 0, 0)
                        L.Sp = New xPoint(PP0.Dis, P2.X * -1, P2.Y)
                        L.Ep = New xPoint(PP1.Dis, P1.X * -1, P1.Y)
                        L.Layer = "SHAPE"
                        SA.Add(L)
                    Next
                    Lt2 = New ArrayList
                    Lt2.Add(Ps)
                    Lt2.AddRange(EA)
                    Lt2.AddRange(RA)
                    Lt2.AddRange(SA)
                    Lt1.Add(Lt2)
                End If
            End If
        Next
        Return Lt1
    End Function
    Public Function To3DLinesForBlock(Optional ByVal ShowBevel As Boolean = False) As ArrayList
        Dim C1 As ArrayList
        Dim C2 As New ArrayList
        Dim I As Long
        Dim Ob As New xCircle(0, 0, OutsideDiameter / 2)
        Dim Ib As New xCircle(0, 0, OutsideDiameter / 2 - Thickness)
        Dim P, P0, P1, P2 As New xPoint(0, 0, 0)
        Dim PP, PP0, PP1, PP2 As New xPipePoint(0, 0)
        Dim LA, LB, LC As ArrayList
        LA = New ArrayList
        LB = New ArrayList
        Dim L, L0 As New xLine(0, 0, 0, 0)
        Dim Pl As New xPolyline
        Dim Lt1, Lt2, Lt3 As New ArrayList
        Dim EA, SA As New ArrayList
        Dim RA As New ArrayList
        Dim Ps As xPipeShape
        ShapesSort()

        For Each Ps In _Shapes
            EA = New ArrayList
            RA = New ArrayList
            SA = New ArrayList
            If Ps.Type <> ShapeType.Notch Then
                ' Bevel outlines or plain outlines at the fixed angle step; plain is the default
                ' here.
                If ShowBevel = True Then
                    C1 = Ps.OutPutLinesWithBevel(0.03490658503988659, 2, 0)
                Else
                    C1 = Ps.OutPutLines(0.03490658503988659, 2)
                End If

                ' Walks the outlines two at a time, outer then inner, so shapes that return more
                ' than one pair are drawn in full; unlike the cutting lines no SHAPE line is made
                ' at point 0, and an odd trailing list is ignored.
                For K As Integer = 0 To C1.Count - 2 Step 2
                    C2.Add(C1)
                    LA = C1(K)
                    LB = C1(K + 1)
                    PP0 = LA(0)
                    PP1 = LB(0)
                    For I = 1 To LA.Count - 1
                        PP = PP0
                        PP0 = LA(I)
                        P = Ob.AngToPoint(PP.Ang)
                        P2 = New xPoint(PP.Dis, P.X * -1, P.Y)
                        P = Ob.AngToPoint(PP0.Ang)
                        P1 = New xPoint(PP0.Dis, P.X * -1, P.Y)
                        L = New xLine(0, 0, 0, 0)
                        L.Sp = P2
                        L.Ep = P1
                        L.Layer = "OUT"
                        EA.Add(L)

                        PP = PP1
                        PP1 = LB(I)
                        P = Ib.AngToPoint(PP.Ang)
                        P2 = New xPoint(PP.Dis, P.X * -1, P.Y)
                        P = Ib.AngToPoint(PP1.Ang)
                        P0 = New xPoint(PP1.Dis, P.X * -1, P.Y)
                        L = New xLine(0, 0, 0, 0)
                        L.Sp = P2
                        L.Ep = P0
                        L.Layer = "IN"
                        RA.Add(L)

                        P0 = P1
                        P2 = Ob.AngToPoint(PP0.Ang)
                        P1 = Ib.AngToPoint(PP1.Ang)
                        L = New xLine(0, 0, 0, 0)
                        L.Sp = New xPoint(PP0.Dis, P2.X * -1, P2.Y)
                        L.Ep = New xPoint(PP1.Dis, P1.X * -1, P1.Y)
                        L.Layer = "SHAPE"
                        SA.Add(L)
                    Next
                Next
                ' A group is added for every non-notch shape, even one with no outlines, in which
                ' case it holds only the shape and yields an empty block.
                LC = New ArrayList
                LC.Add(Ps)
                LC.AddRange(EA)
                LC.AddRange(RA)
                LC.AddRange(SA)
                Lt1.Add(LC)
            End If

        Next
        Return Lt1
    End Function
    Public Function To3DLines(Optional ByVal ShowBevel As Boolean = False) As ArrayList
        Dim C1 As ArrayList
        Dim C2 As New ArrayList
        Dim I As Long
        Dim Ob As New xCircle(0, 0, OutsideDiameter / 2)
        Dim Ib As New xCircle(0, 0, OutsideDiameter / 2 - Thickness)
        Dim P, P0, P1, P2 As New xPoint(0, 0, 0)
        Dim PP, PP0, PP1, PP2 As New xPipePoint(0, 0)
        Dim LA, LB As ArrayList
        LA = New ArrayList
        LB = New ArrayList
        Dim L, L0 As New xLine(0, 0, 0, 0)
        Dim Pl As New xPolyline
        Dim Lt1, Lt2, Lt3 As New ArrayList
        Dim EA, SA As New ArrayList
        Dim RA As New ArrayList
        Dim Ps As xPipeShape
        ShapesSort()

        For Each Ps In _Shapes
            If Ps.Type <> ShapeType.Notch Then
                If ShowBevel = True Then
                    C1 = Ps.OutPutLinesWithBevel(0.03490658503988659, 2, 0)
                Else
                    C1 = Ps.OutPutLines(0.03490658503988659, 2)
                End If
                ' Unlike To3DLinesForBlock, only shapes with exactly one outer and inner pair are
                ' drawn, and all lines are merged into one list ordered OUT, IN, SHAPE.
                If C1.Count = 2 Then
                    C2.Add(C1)
                    LA = C1(0)
                    LB = C1(1)
                    PP0 = LA(0)
                    PP1 = LB(0)
                    For I = 1 To LA.Count - 1
                        PP = PP0
                        PP0 = LA(I)
                        P = Ob.AngToPoint(PP.Ang)
                        P2 = New xPoint(PP.Dis, P.X * -1, P.Y)
                        P = Ob.AngToPoint(PP0.Ang)
                        P1 = New xPoint(PP0.Dis, P.X * -1, P.Y)
                        L = New xLine(0, 0, 0, 0)
                        L.Sp = P2
                        L.Ep = P1
                        L.Layer = "OUT"
                        EA.Add(L)

                        PP = PP1
                        PP1 = LB(I)
                        P = Ib.AngToPoint(PP.Ang)
                        P2 = New xPoint(PP.Dis, P.X * -1, P.Y)
                        P = Ib.AngToPoint(PP1.Ang)
                        P0 = New xPoint(PP1.Dis, P.X * -1, P.Y)
                        L = New xLine(0, 0, 0, 0)
                        L.Sp = P2
                        L.Ep = P0
                        L.Layer = "IN"
                        RA.Add(L)
                        P0 = P1
                        P2 = Ob.AngToPoint(PP0.Ang)
                        P1 = Ib.AngToPoint(PP1.Ang)
                        L = New xLine(0, 0, 0, 0)
                        L.Sp = New xPoint(PP0.Dis, P2.X * -1, P2.Y)
                        L.Ep = New xPoint(PP1.Dis, P1.X * -1, P1.Y)
                        L.Layer = "SHAPE"
                        SA.Add(L)
                    Next
                End If
            End If
        Next
        Lt1.AddRange(EA)
        Lt1.AddRange(RA)
        Lt1.AddRange(SA)
        Return Lt1
    End Function
    '获取在指定的At_ang时对应的Ea及Ra里面点的Ang与dis,返回的结构是先是前面两个ARRAY的Ang和Dis,再是后面两个ARRAY的ANG及DIS
    '返回的结构是两个Array,第一个是所有的点的距离，单独的，另一个是接着的Ang及Dis数组
    Public Function GetPointsAtAng(ByVal At_Ang As Double, ByRef InA As ArrayList) As ArrayList
        Dim LA, LB As New ArrayList
        Dim Pa1, Pa2 As xPipePoint
        Dim I, SC As Long
        Dim D5, D6 As Double

        Dim LE As New ArrayList
        Dim LC, LD As New ArrayList
        ' Needs exactly two point lists; otherwise, or with fewer than two points, both result
        ' lists come back empty.
        If InA.Count = 2 Then
            '回复原来的相对数据
            LA = InA(0)
            LB = InA(1)
            SC = LA.Count
            If SC > 1 Then
                For I = 0 To SC - 1
                    Pa1 = LA(I)
                    ' The closing segment runs from the last point back to the first, with 2 pi
                    ' added to the first point's angle so the wrap-around span is continuous.
                    If I = SC - 1 Then
                        Pa2 = LA(0)
                        Pa2 = New xPipePoint(Pa2.Ang + Math.PI * 2, Pa2.Dis)
                    Else
                        Pa2 = LA(I + 1)
                    End If
                    ' At_Ang is tested against each segment whichever way its angles run, and
                    ' inside one Dis is interpolated linearly: with Pa1 (1.0, 100), Pa2 (0.5, 80)
                    ' and At_Ang 0.75, D5 is 0.5, D6 is 0.25 and the result is 80 + 20 * 0.5 = 90.
                    ' Equal endpoint angles satisfy neither test, so D5 is never zero when
                    ' dividing.
                    If At_Ang >= Pa2.Ang And At_Ang < Pa1.Ang Then
                        D5 = Pa1.Ang - Pa2.Ang
                        ' Differences above pi are taken the short way round by subtracting 2 pi.
                        If D5 > Math.PI Then D5 -= Math.PI * 2
                        D6 = At_Ang - Pa2.Ang
                        If D6 > Math.PI Then D6 -= Math.PI * 2
                        LD.Add(Pa2.Dis + (Pa1.Dis - Pa2.Dis) * D6 / D5)
                    ElseIf At_Ang <= Pa2.Ang And At_Ang > Pa1.Ang Then
                        D5 = Pa1.Ang - Pa2.Ang
                        If D5 > Math.PI Then D5 -= Math.PI * 2
                        D6 = At_Ang - Pa2.Ang
                        If D6 > Math.PI Then D6 -= Math.PI * 2
                        LD.Add(Pa2.Dis + (Pa1.Dis - Pa2.Dis) * D6 / D5)
                    ElseIf At_Ang = Pa1.Ang Then
                        ' An exact hit on Pa1 records its Dis; the adjoining segment where that
                        ' point is Pa2 can record the same value again, so a vertex angle may
                        ' appear twice in the result.
                        LD.Add(Pa1.Dis)
                    End If
                    Pa1 = LB(I)
                    If I = SC - 1 Then
                        Pa2 = LB(0)
                        Pa2 = New xPipePoint(Pa2.Ang + Math.PI * 2, Pa2.Dis)
                    Else
                        Pa2 = LB(I + 1)
                    End If
                    If At_Ang >= Pa2.Ang And At_Ang < Pa1.Ang Then
                        D5 = Pa1.Ang - Pa2.Ang
                        If D5 > Math.PI Then D5 -= Math.PI * 2
                        D6 = At_Ang - Pa2.Ang
                        If D6 > Math.PI Then D6 -= Math.PI * 2
                        LC.Add(Pa2.Dis + (Pa1.Dis - Pa2.Dis) * D6 / D5)
                    ElseIf At_Ang <= Pa2.Ang And At_Ang > Pa1.Ang Then
                        D5 = Pa1.Ang - Pa2.Ang
                        If D5 > Math.PI Then D5 -= Math.PI * 2
                        D6 = At_Ang - Pa2.Ang
                        If D6 > Math.PI Then D6 -= Math.PI * 2
                        LC.Add(Pa2.Dis + (Pa1.Dis - Pa2.Dis) * D6 / D5)
                    ElseIf At_Ang = Pa1.Ang Then
                        LC.Add(Pa1.Dis)
                    End If
                Next
            End If
        End If
        ' Result: distances from the first list, then distances from the second list, each holding
        ' one value per crossing at At_Ang.
        LE.Add(LD)
        LE.Add(LC)
        Return LE
    End Function
    '将这个Pipe分解，然后转换到平面，转为Polylines，这时Bulge角度采用30度，即 的左右的值，这个值不可以改变，否则识别会失败
    Public Function ToPolylinesForBlock(Optional ByVal ShowBevel As Boolean = False) As ArrayList
        Dim Ca, Cb, Cc As ArrayList
        Dim Mp As xPipePoint
        Dim Np As xPoint
        Dim Pr2, Pr5 As xPoint
        Dim LA As ArrayList
        Dim Pl As New xPolyline
        Dim Ps As xPipeShape
        Dim NA As ArrayList
        Dim Lt1, Lt2, Lt3, Lt4, Lt6, Lt7 As New ArrayList
        Lt1 = New ArrayList
        Lt2 = New ArrayList
        Lt7 = New ArrayList
        Lt6 = New ArrayList
        Lt3 = New ArrayList
        Lt4 = New ArrayList
        ' Pr2 and Pr5 track the largest and smallest X and Y reached, starting from plus and minus
        ' 1.0E+200; only their X values shape the final center line.
        Pr2 = New xPoint(-1.0E+200, -1.0E+200, 0)
        Pr5 = New xPoint(1.0E+200, 1.0E+200, 0)
        LA = New ArrayList
        ' The center-line group gets a leading shape like every other group, because DrawMe
        ' removes element 0 of each group before drawing.
        LA.Add(New xPipeShape(114.3, 5, Math.PI / 2, 0))
        ShapesSort()
        For Each Ps In _Shapes
            Pr2.X = Math.Max(Pr2.X, Ps.DisWithStart)
            Pr5.X = Math.Min(Pr5.X, Ps.DisWithStart)
            If Ps.Type <> ShapeType.Notch Then
                Lt1 = New ArrayList
                Lt2 = New ArrayList
                Pl = New xPolyline
                ' A vertical CENTER tick from Y -50 to 50 marks the DisWithStart of each non-notch
                ' shape.
                Lt1.Add(New xPoint(Ps.DisWithStart, -50, 0))
                Lt1.Add(New xPoint(Ps.DisWithStart, 50, 0))
                Lt2.Add(0)
                Pl.Points = Lt1
                Pl.Bulges = Lt2
                Pl.Layer = "CENTER"
                LA.Add(Pl)
                If ShowBevel = True Then
                    Ca = Ps.OutPutLinesWithBevel(0.03490658503988659, 2, 0)
                Else
                    Ca = Ps.OutPutLines(0.03490658503988659, 2)
                End If

                If Ca.Count >= 2 Then
                    NA = New ArrayList
                    NA.Add(Ps)
                    ' A flower gives one outer/inner pair per outline.
                    For K As Integer = 0 To Ca.Count - 2 Step 2
                    Cb = Ca(K)
                    Cc = Ca(K + 1)
                    Lt1 = New ArrayList
                    Lt2 = New ArrayList
                    For Each Mp In Cb
                        ' TransferToPoint unrolls the point at the outer radius, and Y is then
                        ' lowered by half the outer circumference, for example 114.3 * pi / 2,
                        ' about 179.5; every bulge is 0, so the outline is a chain of straight
                        ' segments.
                        Np = Mp.TransferToPoint(_OutsideDiameter / 2)
                        Np.Y = Np.Y - _OutsideDiameter * Math.PI / 2
                        Pr2.X = Math.Max(Pr2.X, Np.X)
                        Pr2.Y = Math.Max(Pr2.Y, Np.Y)
                        Pr5.X = Math.Min(Pr5.X, Np.X)
                        Pr5.Y = Math.Min(Pr5.Y, Np.Y)
                        Lt1.Add(Np)
                        Lt2.Add(0.0#)
                    Next
                    Pl = New xPolyline
                    Pl.Points = Lt1
                    Pl.Bulges = Lt2
                    Pl.Layer = "OUT"
                    NA.Add(Pl)
                    Lt1 = New ArrayList
                    Lt2 = New ArrayList
                    For Each Mp In Cc
                        ' The inner outline is unrolled at the inner radius and lowered by half
                        ' the inner circumference, 104.3 * pi / 2, about 163.8 for the default
                        ' pipe, so each outline is shifted by its own amount.
                        Np = Mp.TransferToPoint(_InsideDiameter / 2)
                        Np.Y = Np.Y - _InsideDiameter * Math.PI / 2
                        Pr2.X = Math.Max(Pr2.X, Np.X)
                        Pr2.Y = Math.Max(Pr2.Y, Np.Y)
                        Pr5.X = Math.Min(Pr5.X, Np.X)
                        Pr5.Y = Math.Min(Pr5.Y, Np.Y)
                        Lt1.Add(Np)
                        Lt2.Add(0.0#)
                    Next
                    Pl = New xPolyline
                    Pl.Points = Lt1
                    Pl.Bulges = Lt2
                    Pl.Layer = "IN"
                    NA.Add(Pl)
                    Next
                    ' Each group is the shape followed by OUT and IN polylines, one pair per
                    ' outline pair; shapes with fewer than two lists add nothing beyond their
                    ' tick.
                    Lt3.Add(NA)
                End If
            End If
        Next
        Lt1 = New ArrayList
        Lt2 = New ArrayList
        Pl = New xPolyline
        ' The horizontal CENTER line spans the X extent with 50 of margin on each side; a pipe
        ' with no shapes keeps the sentinels, so the line runs from 1.0E+200 - 50 to -1.0E+200 +
        ' 50.
        Lt1.Add(New xPoint(Pr5.X - 50, 0, 0))
        Lt1.Add(New xPoint(Pr2.X + 50, 0, 0))
        Lt2.Add(0)
        Pl.Points = Lt1
        Pl.Bulges = Lt2
        Pl.Layer = "CENTER"
        LA.Add(Pl)
        ' The center-line group is appended last.
        Lt3.Add(LA)
        Return Lt3
    End Function
    '将这个Pipe分解，然后转换到平面，转为Polylines，这时Bulge角度采用30度，即 的左右的值，这个值不可以改变，否则识别会失败
    Public Function ToPolylines(Optional ByVal ShowBevel As Boolean = False) As ArrayList
        Dim Ca, Cb, Cc As ArrayList
        Dim Mp As xPipePoint
        Dim Np As xPoint
        Dim Pr2, Pr5 As xPoint
        Dim Pl As New xPolyline
        Dim Ps As xPipeShape
        Dim Lt1, Lt2, Lt3, Lt4, Lt5, Lt6, Lt7 As New ArrayList
        Lt1 = New ArrayList
        Lt2 = New ArrayList
        Lt7 = New ArrayList
        Lt6 = New ArrayList
        Lt3 = New ArrayList
        Lt4 = New ArrayList
        Pr2 = New xPoint(-1.0E+200, -1.0E+200, 0)
        Pr5 = New xPoint(1.0E+200, 1.0E+200, 0)
        ShapesSort()
        For Each Ps In _Shapes
            Pr2.X = Math.Max(Pr2.X, Ps.DisWithStart)
            Pr5.X = Math.Min(Pr5.X, Ps.DisWithStart)
            If Ps.Type <> ShapeType.Notch Then
                Lt1 = New ArrayList
                Lt2 = New ArrayList
                Pl = New xPolyline
                Lt1.Add(New xPoint(Ps.DisWithStart, -50, 0))
                Lt1.Add(New xPoint(Ps.DisWithStart, 50, 0))
                Lt2.Add(0)
                Pl.Points = Lt1
                Pl.Bulges = Lt2
                Pl.Layer = "CENTER"
                ' The flat result is built in this order: CENTER ticks first, then all OUT
                ' outlines, then all IN outlines, then the horizontal center line; only shapes
                ' with exactly one outline pair are unrolled.
                Lt3.Add(Pl)
                If ShowBevel = True Then
                    Ca = Ps.OutPutLinesWithBevel(0.03490658503988659, 2, 0)
                Else
                    Ca = Ps.OutPutLines(0.03490658503988659, 2)
                End If

                If Ca.Count = 2 Then
                    Cb = Ca(0)
                    Cc = Ca(1)
                    Lt1 = New ArrayList
                    Lt2 = New ArrayList
                    For Each Mp In Cb
                        Np = Mp.TransferToPoint(_OutsideDiameter / 2)
                        Np.Y = Np.Y - _OutsideDiameter * Math.PI / 2
                        Pr2.X = Math.Max(Pr2.X, Np.X)
                        Pr2.Y = Math.Max(Pr2.Y, Np.Y)
                        Pr5.X = Math.Min(Pr5.X, Np.X)
                        Pr5.Y = Math.Min(Pr5.Y, Np.Y)
                        Lt1.Add(Np)
                        Lt2.Add(0.0#)
                    Next
                    Pl = New xPolyline
                    Pl.Points = Lt1
                    Pl.Bulges = Lt2
                    Pl.Layer = "OUT"
                    Lt6.Add(Pl)
                    Lt1 = New ArrayList
                    Lt2 = New ArrayList
                    For Each Mp In Cc
                        Np = Mp.TransferToPoint(_InsideDiameter / 2)
                        Np.Y = Np.Y - _InsideDiameter * Math.PI / 2
                        Pr2.X = Math.Max(Pr2.X, Np.X)
                        Pr2.Y = Math.Max(Pr2.Y, Np.Y)
                        Pr5.X = Math.Min(Pr5.X, Np.X)
                        Pr5.Y = Math.Min(Pr5.Y, Np.Y)
                        Lt1.Add(Np)
                        Lt2.Add(0.0#)
                    Next
                    Pl = New xPolyline
                    Pl.Points = Lt1
                    Pl.Bulges = Lt2
                    Pl.Layer = "IN"
                    Lt7.Add(Pl)
                End If
            End If
        Next
        Lt3.AddRange(Lt6)
        Lt3.AddRange(Lt7)
        Lt1 = New ArrayList
        Lt2 = New ArrayList
        Pl = New xPolyline
        Lt1.Add(New xPoint(Pr5.X - 50, 0, 0))
        Lt1.Add(New xPoint(Pr2.X + 50, 0, 0))
        Lt2.Add(0)
        Pl.Points = Lt1
        Pl.Bulges = Lt2
        Pl.Layer = "CENTER"
        Lt3.Add(Pl)
        Return Lt3
    End Function
    ''' <summary>
    ''' Serializes through ToStrings; with ReadMe as its counterpart, a save and read bring back
    ''' name, sizes, material, quantity, worker, note and shapes, but not ID.
    ''' </summary>
    Public Sub SaveMe(Optional ByVal FileName As String = "")
        Dim L_Ls As New ArrayList

        L_Ls = ToStrings()
        WriteFile(L_Ls, FileName)
    End Sub
    ''' <summary>
    ''' Replaces this pipe's header fields and shapes with whatever ReadFile returns, through
    ''' FromStrings.
    ''' </summary>
    Public Sub ReadMe(Optional ByVal FileName As String = "")
        Dim SA As New ArrayList
        SA = ReadFile(FileName)
        FromStrings(SA)
    End Sub
    ''' <summary>
    ''' Public field rather than a property; written as the NOTE line, copied by the copy
    ''' constructor and appended last in ToString.
    ''' </summary>
    Public Note As String

End Class
