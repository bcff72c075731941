''' <summary>
''' Models one stock pipe of a given diameter, wall, length and material, together with the parts
''' nested along it as a list of xPipeInsert placements. The three diameter properties keep the
''' outside diameter equal to the inside diameter plus twice the thickness, so setting one of them
''' recomputes another. AddPipeInMe places a new xPipe at the bottom of an empty stock. Otherwise it
''' fits the part before or after those already placed, using the combined shape from ToPipe and
''' that shape's AutoNestWithPipe result. ToStrings and ToStringsWithPipes write a marker-delimited
''' list of lines, and FromStrings reads it back, relinking each insert to its base pipe by name.
''' </summary>
Public Class xPipeMaterial
    Private _OutsideDiameter As Double
    Private _InsideDiameter As Double
    Private _Thickness As Double
    Private _Length As Double
    Private _Material As xMaterial
    ''' <summary>
    ''' Number of identical stock pipes; starts at 1 unless a constructor sets it.
    ''' </summary>
    Private _Quantity As Integer = 1
    Public Note As String

    ''' <summary>
    ''' Nested parts in placement order along the stock; AddPipeInMe appends to the end or inserts
    ''' at index 0, and FromStrings rebuilds the list from scratch.
    ''' </summary>
    Private _Pipes As New ArrayList
    ''' <summary>
    ''' Property setters are used here, so the order matters: with every field at zero, OD 114.3
    ''' first gives thickness 57.15 against an inside diameter of 0, then thickness 5 sets the
    ''' inside diameter to 114.3 - 10 = 104.3. Only the material name comes from the caller; the
    ''' other material values are fixed.
    ''' </summary>
    Public Sub New(Optional OD_ As Double = 114.3, Optional T_ As Double = 5, Optional L_ As Double = 12000, Optional M_ As String = "Q235-A", Optional Qty_ As Integer = 1, Optional N_ As String = "")
        OutsideDiameter = OD_
        Thickness = T_
        Length = L_
        Material = New xMaterial(M_, "235", 7.85, CutStyle.All, 235, 410, "")
        Quantity = Qty_
        Note = N_
        _Pipes.Clear()
    End Sub

    ''' <summary>
    ''' Copies the dimensions straight into the fields, bypassing the setters' checks; the part's
    ''' shapes are not carried over, so the result has no nested parts.
    ''' </summary>
    Public Sub New(ByRef Np As xPipe)
        _OutsideDiameter = Np.OutsideDiameter
        _Thickness = Np.Thickness
        _InsideDiameter = Np.InsideDiameter
        _Length = Np.Length
        _Material = Np.Material
        _Quantity = Np.Quantity
        Note = Np.Note
        _Pipes.Clear()
    End Sub

    ''' <summary>
    ''' Each nested placement is rebuilt as a new xPipeInsert, so moving or reordering inserts in
    ''' the copy does not touch the source's list.
    ''' </summary>
    Public Sub New(ByRef Npm As xPipeMaterial)
        _OutsideDiameter = Npm.OutsideDiameter
        _Thickness = Npm.Thickness
        _InsideDiameter = Npm.InsideDiameter
        _Length = Npm.Length
        _Material = Npm.Material
        _Quantity = Npm.Quantity
        Note = Npm.Note
        _Pipes.Clear()
        For Each pp1 As xPipeInsert In Npm.Pipes
            _Pipes.Add(New xPipeInsert With {.BasePipe = pp1.BasePipe, .Rotation = pp1.Rotation, .DisWithSP = pp1.DisWithSP, .IsReverse = pp1.IsReverse})
        Next
    End Sub

    ''' <summary>
    ''' Builds an xPipe standing for the stock with its current cuts: bare stock gets two end cuts,
    ''' at distance 0 and at Length, and otherwise the shapes of every insert are gathered into one
    ''' list.
    ''' </summary>
    Public ReadOnly Property ToPipe As xPipe
        Get
            ' The sizes passed to the constructor are replaced by the assignments below; only the
            ' name, such as Pipe114.3X5, is kept from this call.
            Dim Np As New xPipe("Pipe" + OutsideDiameter.ToString + "X" + Thickness.ToString, 1L, 114.3, 5, 1000, "Q235-A", 1, "")
            Np.OutsideDiameter = OutsideDiameter
            Np.Thickness = Thickness
            Np.Material = Material
            Np.Quantity = Quantity
            Np.Length = Length
            Np.Note = Note
            Np.Shapes.Clear()
            If _Pipes.Count = 0 Then
                Dim SE As New xEndcut(114.3, 5, 1.5707963267948966, 0, 0), EE As New xEndcut(114.3, 5, 1.5707963267948966, 0, 0)
                SE.OutDiameter = OutsideDiameter
                SE.Thickness = Thickness
                SE.DisWithStart = 0
                SE.Ang = Ator(0)
                EE.OutDiameter = OutsideDiameter
                EE.Thickness = Thickness
                EE.DisWithStart = Length
                EE.Ang = Ator(0)
                Np.Shapes.Add(SE)
                Np.Shapes.Add(EE)
            Else
                Dim rnp As New xPipe("Pipe1", 1L, 114.3, 5, 1000, "Q235-A", 1, "")
                For Each Ni As xPipeInsert In Pipes
                    rnp = New xPipe("Pipe1", 1L, 114.3, 5, 1000, "Q235-A", 1, "")
                    rnp.Shapes = Ni.Shapes
                    ' Each insert's shapes are sorted on their own before being merged, and the
                    ' merged list is sorted again after the loop.
                    rnp.ShapesSort(False)
                    Np.Shapes.AddRange(rnp.Shapes)
                Next
                Np.ShapesSort(False)
            End If
            Return Np
        End Get
    End Property
    Public Property OutsideDiameter() As Double
        Get
            Return _OutsideDiameter
        End Get
        Set(ByVal OD_ As Double)
            Dim spw As New xPipeShape(114.3, 5, 1.5707963267948966, 0)
            ' A larger OD keeps the inside diameter and thickens the wall: with ID 104.3, setting
            ' OD to 120 gives thickness (120 - 104.3) / 2 = 7.85. An OD at or below the ID keeps
            ' the thickness and shrinks the bore instead, as long as the bore stays positive;
            ' otherwise a message is shown and nothing changes.
            If OD_ > _InsideDiameter Then
                _Thickness = (OD_ - _InsideDiameter) / 2
                _OutsideDiameter = OD_
            ElseIf OD_ <= _InsideDiameter And OD_ - _Thickness * 2 > 0 Then
                _InsideDiameter = OD_ - _Thickness * 2
                _OutsideDiameter = OD_

            Else
                MsgBox(MyLanguage.GetString(8, 7, 1), , MyLanguage.GetString(8, 7, 0))
            End If
        End Set
    End Property
    Public Property InsideDiameter() As Double
        Get
            Return _InsideDiameter
        End Get
        Set(ByVal ID_ As Double)
            ' An ID at or above the OD grows the OD by twice the wall (thickness 5 and ID 120 give
            ' OD 130); a smaller positive ID keeps the OD and recomputes the wall; zero or a
            ' negative value only shows a message.
            If ID_ >= _OutsideDiameter Then
                _OutsideDiameter = ID_ + _Thickness * 2
                _InsideDiameter = ID_
            ElseIf ID_ > 0 And ID_ < _OutsideDiameter Then
                _Thickness = (_OutsideDiameter - ID_) / 2
                _InsideDiameter = ID_
            Else
                MsgBox(MyLanguage.GetString(8, 8, 1), , MyLanguage.GetString(8, 8, 0))
            End If

        End Set
    End Property

    Public Property Thickness() As Double
        Get
            Return _Thickness
        End Get
        Set(ByVal Thickness_ As Double)
            Dim spw As New xPipeShape(114.3, 5, 1.5707963267948966, 0)
            ' Keeps the OD when the new wall still leaves a positive bore; otherwise the OD grows
            ' around the existing ID, so ID 104.3 with thickness 60 gives OD 224.3.
            If _OutsideDiameter - Thickness_ * 2 > 0 Then
                _InsideDiameter = _OutsideDiameter - Thickness_ * 2
            Else
                _OutsideDiameter = _InsideDiameter + Thickness_ * 2
            End If
            _Thickness = Thickness_
        End Set
    End Property

    Public Property Length() As Double
        Get
            Return _Length
        End Get
        Set(ByVal Length_ As Double)
            _Length = Length_
        End Set
    End Property

    Public Property Material() As xMaterial
        Get
            Return _Material
        End Get
        Set(ByVal Material_ As xMaterial)
            _Material = Material_
        End Set
    End Property

    Public Property Quantity() As Integer
        Get
            Return _Quantity
        End Get
        Set(ByVal Quantity_ As Integer)
            _Quantity = Quantity_
        End Set
    End Property

    ''' <summary>
    ''' The setter adopts the caller's list object itself, so later changes made through either
    ''' reference are seen by both.
    ''' </summary>
    Public Property Pipes() As ArrayList
        Get
            Return _Pipes
        End Get
        Set(ByVal Pipes_ As ArrayList)
            _Pipes = Pipes_
        End Set
    End Property
    ''' <summary>
    ''' Short label, for the default constructor 114.3*5-12000 followed by a comma and the material
    ''' name.
    ''' </summary>
    Public Function ToString() As String
        Return OutsideDiameter.ToString + "*" + _
               Thickness.ToString + "-" + _
               Length.ToString + "," + Material.Name
    End Function
    ''' <summary>
    ''' Returns True only when the part was placed. The first part just has to be shorter than
    ''' Length less 1.5 spacings, so 12000 and 10 accept anything under 11985. Later parts are
    ''' fitted against the combined shape from ToPipe. AutoNestWithPipe must answer with exactly
    ''' three values (a side code, an angle and an overlap length), or the part is refused.
    ''' </summary>
    Public Function AddPipeInMe(ByRef Np As xPipe, Optional PipeSpace As Double = 10) As Boolean
        Dim result As Boolean = False
        Dim maxpChain As xPipePoint
        Dim MinpChain As xPipePoint
        Dim TakeLen As Double
        Dim AngR As Double
        If Pipes.Count = 0 Then
            If Np.Length < Length - PipeSpace * 1.5 Then
                Dim ns As New xPipeInsert
                ns.BasePipe = Np
                ns.DownToBottom(PipeSpace)
                Pipes.Add(ns)
                result = True
            Else
                result = False
            End If
        Else
            Dim Ni As xPipeInsert = _Pipes(_Pipes.Count - 1)
            Dim OrgPipe As xPipe = ToPipe
            Dim OrgLen As Double = OrgPipe.Length
            Dim OrgMaxp As xPipePoint = OrgPipe.GetMaxp
            Dim OrgMinp As xPipePoint = OrgPipe.GetMinp
            Dim Tval As New ArrayList
            Dim PipeE As New xPipe(Np)
            Dim NewLen As Double = PipeE.Length
            Tval = OrgPipe.AutoNestWithPipe(PipeE)

            If Tval.Count = 3 Then
                Dim sd As String = Tval(0)
                AngR = Tval(1)
                TakeLen = Tval(2)
                ' Accepts the part when the combined length plus the new length plus 2.5 spacings,
                ' less the overlap, stays under Length: 5000 + 3000 + 25 - 40 = 7985 is below
                ' 12000.
                If OrgLen + NewLen + PipeSpace * 2.5 - TakeLen < Length Then

                    Dim ns As New xPipeInsert
                    ns.BasePipe = Np
                    ' Codes starting with E append the part after the existing ones, offset from
                    ' the combined shape's farthest point; codes starting with S put it in front
                    ' at the bottom and shift every earlier insert along. EE and SS also measure
                    ' the reversed part and mark the insert reversed, while BasePipe stays the
                    ' unreversed part.
                    Select Case sd
                        Case "ES"
                            maxpChain = PipeE.GetMaxp
                            MinpChain = PipeE.GetMinp
                            ns.DisWithSP = OrgMaxp.Dis - MinpChain.Dis - TakeLen + PipeSpace
                            ns.Rotation = AngR
                            _Pipes.Add(ns)
                        Case "EE"
                            PipeE = Np.Reverse
                            maxpChain = PipeE.GetMaxp
                            MinpChain = PipeE.GetMinp
                            ns.DisWithSP = OrgMaxp.Dis - MinpChain.Dis - TakeLen + PipeSpace
                            ns.Rotation = AngR
                            ns.IsReverse = True
                            _Pipes.Add(ns)
                        Case "SS"
                            PipeE = Np.Reverse
                            maxpChain = PipeE.GetMaxp
                            MinpChain = PipeE.GetMinp
                            Dim DisR As Double
                            ' Parts placed in front take the nesting angle with its sign flipped.
                            ns.Rotation = AngR * -1
                            ns.IsReverse = True
                            ns.DownToBottom(PipeSpace)
                            ' DisR is the span of the new part between its extreme points; every
                            ' existing insert moves by that span plus one spacing minus the
                            ' overlap, e.g. 3000 + 10 - 40 = 2970, before the new insert takes
                            ' index 0.
                            DisR = Math.Abs(maxpChain.Dis - MinpChain.Dis)
                            For Each Nii As xPipeInsert In _Pipes
                                Nii.DisWithSP = Nii.DisWithSP + DisR + PipeSpace - TakeLen
                            Next
                            _Pipes.Insert(0, ns)
                        Case "SE"
                            maxpChain = PipeE.GetMaxp
                            MinpChain = PipeE.GetMinp
                            Dim DisR As Double
                            ns.Rotation = AngR * -1
                            ns.DownToBottom(PipeSpace)
                            DisR = Math.Abs(maxpChain.Dis - MinpChain.Dis)
                            For Each Nii As xPipeInsert In _Pipes
                                Nii.DisWithSP = Nii.DisWithSP + DisR + PipeSpace - TakeLen
                            Next
                            _Pipes.Insert(0, ns)
                    End Select
                    result = True
                Else
                    result = False
                End If



            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Writes the header lines as KEY:value between start and end markers; nested inserts are added
    ''' only when WithPipes is set and the list is not empty. Their base pipes are not written, so
    ''' FromStrings can relink them by name only to pipes supplied elsewhere in the same list.
    ''' </summary>
    Public Function ToStrings(Optional WithPipes As Boolean = False) As ArrayList
        Dim Res As New ArrayList
        Res.Add("START_PIPE_MATERIAL")
        Res.Add("OUTDIAMETER:" + _OutsideDiameter.ToString)
        Res.Add("THICKNESS:" + _Thickness.ToString)
        Res.Add("LENGTH:" + _Length.ToString)
        Res.Add("MATERIAL:" + _Material.Name)
        Res.Add("QUANTITY:" + _Quantity.ToString)
        Res.Add("NOTE:" + Note)
        If WithPipes And _Pipes.Count > 0 Then
            Res.Add("START_NESTED_PIPES")

            For Each Nii As xPipeInsert In _Pipes
                Res.AddRange(Nii.ToStrings(False))
            Next
            Res.Add("END_NESTED_PIPES")
        End If
        Res.Add("END_PIPE_MATERIAL")
        Return Res
    End Function
    Public Function ToStringsWithPipes() As ArrayList
        Dim Res As New ArrayList
        Dim Pt As xPipe
        Dim Ri As New ArrayList
        Res.Add("START_PIPE_MATERIAL")
        Res.Add("OUTDIAMETER:" + _OutsideDiameter.ToString)
        Res.Add("THICKNESS:" + _Thickness.ToString)
        Res.Add("LENGTH:" + _Length.ToString)
        Res.Add("MATERIAL:" + _Material.Name)
        Res.Add("QUANTITY:" + _Quantity.ToString)
        Res.Add("NOTE:" + Note)

        If _Pipes.Count > 0 Then
            ' Gathers distinct base pipes by Name, keeping the first part met with each name, so a
            ' part nested several times is written once.
            For Each Ni As xPipeInsert In _Pipes
                Pt = Ni.BasePipe
                If Ri.Count = 0 Then
                    Ri.Add(Pt)
                Else
                    Dim Anf As Boolean = False
                    For Each rp As xPipe In Ri
                        If Pt.Name = rp.Name Then
                            Anf = True
                        End If
                    Next
                    If Not Anf Then
                        Ri.Add(Pt)
                    End If
                End If
            Next


            ' Pipes are written before the inserts because FromStrings relinks each insert only to
            ' pipes it has already read.
            Res.Add("START_PIPES")
            For Each Nr As xPipe In Ri
                Res.AddRange(Nr.ToStrings)
            Next
            Res.Add("END_PIPES")

            Res.Add("START_NESTED_PIPES")
            For Each Ni As xPipeInsert In _Pipes
                Res.AddRange(Ni.ToStrings(False))
            Next
            Res.Add("END_NESTED_PIPES")
        End If
        Res.Add("END_PIPE_MATERIAL")
        Return Res
    End Function
    ''' <summary>
    ''' Reads lines produced by ToStrings or ToStringsWithPipes. Typ tracks whether lines belong to
    ''' a pipe or insert block being collected in Ri, and header keys are parsed only while no block
    ''' is open. The existing inserts are discarded first.
    ''' </summary>
    Public Sub FromStrings(ByRef Strs As ArrayList)
        Dim Typ As String = ""
        Dim Ri As New ArrayList
        Dim Prt As New ArrayList
        _Pipes.Clear()

        For Each St As String In Strs
            Select Case St
                Case "START_PIPE_MATERIAL"
                Case "END_PIPE_MATERIAL"
                    Exit Select
                Case "START_PIPE"
                    Ri = New ArrayList
                    Ri.Add(St)
                    Typ = "Pipe"
                Case "END_PIPE"
                    Ri.Add(St)
                    Dim Np As New xPipe("Pipe1", 1L, 114.3, 5, 1000, "Q235-A", 1, "")
                    Np.FromStrings(Ri)
                    Prt.Add(Np)

                Case "START_PIPE_INSERT"
                    Ri = New ArrayList
                    Ri.Add(St)
                    Typ = "PipeInsert"

                Case "END_PIPE_INSERT"
                    Ri.Add(St)
                    Dim Npi As New xPipeInsert
                    Npi.FromStrings(Ri)
                    If Prt.Count > 0 Then
                        For Each Pp As xPipe In Prt
                            ' When several pipes read so far share the insert's name, the last one
                            ' wins; with no match, the insert keeps the base pipe built from its
                            ' own lines.
                            If Npi.BasePipe.Name = Pp.Name Then
                                Npi.BasePipe = Pp
                            End If
                        Next
                    End If

                    _Pipes.Add(Npi)
                    ' Closing an insert block returns to header parsing for the lines that follow.
                    Typ = ""
                Case Else
                    If Typ = "" Then
                        ' Values are split at colons; a note keeps all text after its key.
                        Dim Rval As String() = Split(St, ":")
                        Select Case Rval(0)
                            Case "OUTDIAMETER"
                                If Rval.Count > 1 Then
                                    ' The OD goes straight into its field while thickness uses its
                                    ' setter, so THICKNESS:5 read after OUTDIAMETER:114.3, the
                                    ' order ToStrings writes, derives the inside diameter 104.3.
                                    _OutsideDiameter = Val(Rval(1))
                                End If
                            Case "THICKNESS"
                                If Rval.Count > 1 Then
                                    Thickness = Val(Rval(1))
                                End If
                            Case "LENGTH"
                                If Rval.Count > 1 Then
                                    _Length = Val(Rval(1))
                                End If

                            Case "MATERIAL"
                                If Rval.Count > 1 Then
                                    _Material = FreePIPE.NameToMaterial(Rval(1))
                                End If

                            Case "QUANTITY"
                                If Rval.Count > 1 Then
                                    ' Val yields a Double that is converted to Integer here; text
                                    ' without a leading number gives 0.
                                    _Quantity = Val(Rval(1))
                                End If
                            Case "NOTE"
                                If Rval.Count > 1 Then
                                    ' NOTE: is five characters long, so the substring starts right
                                    ' after the colon.
                                    Note = St.Substring(5)
                                End If
                        End Select
                    Else
                        Ri.Add(St)
                    End If
            End Select
        Next
    End Sub
End Class
