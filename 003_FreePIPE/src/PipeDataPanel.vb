''' <summary>
''' A Windows Forms user control that edits one xPipe. Assigning NowPipe copies the pipe's fields
''' into the panel's boxes, and each box's LostFocus handler writes the typed value back onto that
''' same pipe. Note and Material instead write back on every change. SetData fills the drop-down
''' lists from General and reads the current pipe, so NowPipe must be set before it is called. The
''' Show* properties hide a field by hiding its controls and setting its row in TableLayoutPanel3 to
''' zero height.
''' </summary>
Public Class PipeDataPanel
    ''' <summary>
    ''' The pipe being edited. Every edit handler reads NowPipe without checking for Nothing, so a
    ''' pipe must be assigned before the user can type.
    ''' </summary>
    Private _NowPipe As xPipe = Nothing

    ''' <summary>
    ''' Passes straight through to OutDiameter.Enabled: True leaves the outer diameter editable and
    ''' False disables it.
    ''' </summary>
    Public Property PipeODLock() As Boolean
        Get
            Return OutDiameter.Enabled
        End Get
        Set(ByVal value As Boolean)
            OutDiameter.Enabled = value
        End Set
    End Property

    Public Property PipeTLock() As Boolean
        Get
            Return Thickness.Enabled
        End Get
        Set(ByVal value As Boolean)
            Thickness.Enabled = value
        End Set
    End Property

    Public Property NowPipe() As xPipe
        Get
            Return _NowPipe
        End Get
        Set(ByVal value As xPipe)
            ' Assigning Nothing stores it but leaves the boxes showing the previous pipe's values.
            _NowPipe = value
            If _NowPipe IsNot Nothing Then
                ShowPipeData()
            End If
        End Set
    End Property
    Private _ShowGrade As Boolean = True
    Public Property ShowGrade() As Boolean
        Get
            Return (_ShowGrade)
        End Get
        Set(ByVal value As Boolean)
            ' Acts only on a real change, so setting the same value twice does nothing.
            If _ShowGrade <> value Then
                GradeStr.Visible = value
                Grade.Visible = value
                If value Then
                    ' Row 1's height is the reference used to restore a hidden row. Row 4 only
                    ' comes back at normal size if row 1 keeps that height.
                    TableLayoutPanel3.RowStyles.Item(4).Height = TableLayoutPanel3.RowStyles.Item(1).Height
                Else
                    TableLayoutPanel3.RowStyles.Item(4).Height = 0
                End If
                _ShowGrade = value
            End If
        End Set
    End Property
    Private _ShowQty As Boolean = True
    Public Property ShowQty() As Boolean
        Get
            Return (_ShowQty)
        End Get
        Set(ByVal value As Boolean)
            If _ShowQty <> value Then
                QtyStr.Visible = value
                Qty.Visible = value
                If value Then
                    TableLayoutPanel3.RowStyles.Item(7).Height = TableLayoutPanel3.RowStyles.Item(1).Height
                Else
                    TableLayoutPanel3.RowStyles.Item(7).Height = 0
                End If
                _ShowQty = value
            End If
        End Set
    End Property
    Private _ShowLength As Boolean = True
    Public Property ShowLength() As Boolean
        Get
            Return (_ShowLength)
        End Get
        Set(ByVal value As Boolean)
            If _ShowLength <> value Then
                LengthStr.Visible = value
                Length.Visible = value
                If value Then
                    TableLayoutPanel3.RowStyles.Item(6).Height = TableLayoutPanel3.RowStyles.Item(1).Height
                Else
                    TableLayoutPanel3.RowStyles.Item(6).Height = 0
                End If
                _ShowLength = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Prefix for the suggested names in SetData. With the default it produces "Pipe1" through
    ''' "Pipe10".
    ''' </summary>
    Private _PipeNameString As String = "Pipe"
    Private _PipeNameEnable As Boolean = True
    Public Property PipeNameEnable() As Boolean
        Get
            Return (_PipeNameEnable)
        End Get
        Set(ByVal value As Boolean)
            _PipeNameEnable = value
            PipeName.Enabled = _PipeNameEnable
        End Set
    End Property
    Private _LengthEnable As Boolean = True
    Public Property LengthEnable() As Boolean
        Get
            Return (_LengthEnable)
        End Get
        Set(ByVal value As Boolean)
            _LengthEnable = value
            Length.Enabled = _LengthEnable
        End Set
    End Property
    Public Property PipeNameString() As String
        Get
            Return _PipeNameString
        End Get
        Set(ByVal value As String)
            _PipeNameString = value
        End Set
    End Property
    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub

    Private Sub PipeDataPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
    Public Sub SetLanguage()

        PipeDataStr.Text = General.MyLanguage.GetString(6, 3, 0)
        PipeNameStr.Text = General.MyLanguage.GetString(6, 3, 1)
        OutDiameterStr.Text = General.MyLanguage.GetString(6, 3, 2)
        ThicknessStr.Text = General.MyLanguage.GetString(6, 3, 3)
        InDiameterStr.Text = General.MyLanguage.GetString(6, 3, 4)
        GradeStr.Text = General.MyLanguage.GetString(6, 3, 5)
        MaterialStr.Text = General.MyLanguage.GetString(6, 3, 6)
        LengthStr.Text = General.MyLanguage.GetString(6, 3, 7)
        QtyStr.Text = General.MyLanguage.GetString(6, 3, 8)
        NoteStr.Text = General.MyLanguage.GetString(6, 3, 9)

    End Sub
    Public Sub SetData()
        ' A material name is added only if it is not already listed, so repeated SetData calls do
        ' not duplicate entries. With no materials, the list and its text stay as they were.
        If General.Materails.Count > 0 Then
            For Each LoopMaterail As xMaterial In General.Materails
                If Not Material.Items.Contains(LoopMaterail.Name) Then
                    Material.Items.Add(LoopMaterail.Name)
                End If
            Next
            Material.Text = _NowPipe.Material.Name
        End If

        PipeName.Items.Clear()
        For i As Long = 1 To 10
            PipeName.Items.Add(_PipeNameString + i.ToString)
        Next

        ' c is a scratch list. Each General call below replaces it with the list that call
        ' returns.
        Dim c As New ArrayList
        Qty.Items.Clear()
        For j As Long = 1 To 20
            Qty.Items.Add(j)
        Next

        Length.Items.Clear()
        ' Offers 15 lengths, 1000, 2000 and so on up to 15000.
        For j As Long = 1000 To 15000 Step 1000
            Length.Items.Add(j)
        Next
        c.Clear()
        c = General.GetOutDiameters
        ' An empty result keeps the previous diameter items rather than clearing the list.
        If c.Count > 0 Then
            OutDiameter.Items.Clear()
            For Each LoopStr As String In c
                OutDiameter.Items.Add(LoopStr)
            Next
        End If
        c.Clear()
        ' The thickness choices depend on the current pipe's outer diameter, so they are reloaded
        ' whenever that diameter changes.
        c = General.GetPipeThicknessByOutDiameter(NowPipe.OutsideDiameter)
        If c.Count > 0 Then
            Thickness.Items.Clear()
            For Each LoopStr As String In c
                Thickness.Items.Add(LoopStr)
            Next
        End If
    End Sub
    Private Sub ShowPipeData()
        PipeName.Text = _NowPipe.Name
        ' Val compares the box numerically with the stored value, so the text is rewritten only
        ' when the number differs. For example, "89.0" against a stored 89 is left as typed.
        If Not (Val(OutDiameter.Text) = _NowPipe.OutsideDiameter) Then
            OutDiameter.Text = _NowPipe.OutsideDiameter
        End If
        If Not (Val(Thickness.Text) = _NowPipe.Thickness) Then
            Thickness.Text = _NowPipe.Thickness
        End If
        If Not (Val(InDiameter.Text) = _NowPipe.InsideDiameter) Then
            InDiameter.Text = _NowPipe.InsideDiameter
        End If
        ' The pipe's material is added to the list first, so setting Material.Text below always
        ' names a listed item.
        If Not Material.Items.Contains(_NowPipe.Material.Name) Then
            Material.Items.Add(_NowPipe.Material.Name)
        End If
        Qty.Text = _NowPipe.Quantity
        Length.Text = NowPipe.Length.ToString
        Material.Text = _NowPipe.Material.Name
        Note.Text = _NowPipe.Note

    End Sub

    Private Sub PipeName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PipeName.KeyPress
        ' Typed characters outside this set are swallowed by setting Handled. Backspace is
        ' included so deleting still works.
        Dim NewString As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz_-" + ControlChars.Back
        If NewString.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Renames the pipe when the name box loses focus.
    ''' </summary>
    Private Sub PipeName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles PipeName.LostFocus
        NowPipe.Name = PipeName.Text
        ' The control's own Text takes the pipe name only when that Text is not a path to an
        ' existing file.
        If Not (IO.File.Exists(Me.Text)) Then
            Me.Text = NowPipe.Name
        End If
    End Sub

    Private Sub OutDiameter_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles OutDiameter.KeyPress
        Dim NewString As String = "0123456789." + ControlChars.Back
        If NewString.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    Private Sub OutDiameter_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles OutDiameter.LostFocus
        Dim a As New ArrayList
        ' Acts only on a numeric change. The new value is stored, the thickness list is reloaded
        ' for the new diameter, and the whole panel is refreshed from the pipe.
        If Not (NowPipe.OutsideDiameter = Val(OutDiameter.Text)) Then
            NowPipe.OutsideDiameter = Val(OutDiameter.Text)
            a = General.GetPipeThicknessByOutDiameter(NowPipe.OutsideDiameter)
            ' If no thicknesses are found for the new diameter, the old list is kept.
            If a.Count > 0 Then
                Thickness.Items.Clear()
                For Each LoopStr As String In a
                    Thickness.Items.Add(LoopStr)
                Next
            End If
            ShowPipeData()
        End If
    End Sub

    Private Sub OutDiameter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OutDiameter.SelectedIndexChanged
    End Sub

    Private Sub Thickness_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Thickness.KeyPress
        Dim NewString As String = "0123456789." + ControlChars.Back
        If NewString.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Thickness_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Thickness.LostFocus
        ' As with the outer diameter, a changed thickness is stored and then every field is
        ' redrawn from the pipe.
        If Not (NowPipe.Thickness = Val(Thickness.Text)) Then
            NowPipe.Thickness = Val(Thickness.Text)
            ShowPipeData()
        End If
    End Sub

    Private Sub InDiameter_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles InDiameter.KeyPress
        Dim NewString As String = "0123456789." + ControlChars.Back
        If NewString.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    Private Sub InDiameter_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles InDiameter.LostFocus
        ' A changed inside diameter is stored and then the panel is refreshed from the pipe.
        If Not (NowPipe.InsideDiameter = Val(InDiameter.Text)) Then
            NowPipe.InsideDiameter = Val(InDiameter.Text)
            ShowPipeData()
        End If
    End Sub

    Private Sub Note_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Note.TextChanged
        ' Runs on every keystroke. It also runs when ShowPipeData sets Note.Text, which writes the
        ' same note back.
        NowPipe.Note = Note.Text
    End Sub


    Private Sub Material_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Material.SelectedValueChanged
        ' The shown name is turned back into a material object through General.NameToMaterial.
        ' This also runs when ShowPipeData sets the material text.
        NowPipe.Material = General.NameToMaterial(Material.Text)
    End Sub


    Private Sub Qty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Qty.KeyPress
        ' The decimal point is left out, so only whole quantities can be typed.
        Dim NewString As String = "0123456789" + ControlChars.Back
        If NewString.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Qty_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Qty.LostFocus
        ' Val reads the leading number, Int drops any fraction, and CInt converts the result. For
        ' example, "12" gives 12 and an empty box gives 0.
        NowPipe.Quantity = CInt(Int(Val(Qty.Text)))
    End Sub

    Private Sub Length_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Length.KeyPress
        Dim NewString As String = "0123456789." + ControlChars.Back
        If NewString.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Length_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Length.LostFocus
        ' Val turns an empty box into a length of 0. Text such as "2500" is stored as 2500.
        NowPipe.Length = Val(Length.Text)
    End Sub

    ''' <summary>
    ''' Choosing a length does nothing here; the value reaches the pipe only when the box loses
    ''' focus.
    ''' </summary>
    Private Sub Length_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Length.SelectedIndexChanged

    End Sub

    Private Sub PipeName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PipeName.SelectedIndexChanged

    End Sub


    Private Sub Thickness_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Thickness.SelectedIndexChanged

    End Sub
End Class
