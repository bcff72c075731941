''' <summary>
''' Edits the xBevel given in NowBevel in place: its type and its values, shown in degrees. The
''' Display* properties choose which bevel types are offered.
''' </summary>
Public Class BevelEdit
    Private _NowBevel As New xBevel
    Private _Display8PDB As Boolean = True, _DisplayDB As Boolean = True, _DisplayFB As Boolean = True

    Public Property NowBevel() As xBevel
        Get
            Return _NowBevel
        End Get
        Set(ByVal value As xBevel)
            _NowBevel = value
            ShowBevel()
        End Set
    End Property
    Public Property Display8PDB() As Boolean
        Get
            Return _Display8PDB
        End Get
        Set(ByVal value As Boolean)
            _Display8PDB = value
            Bevel8PType.Visible = value
            Bevel8PPanel.Visible = value
        End Set
    End Property
    Public Property DisplayDB() As Boolean
        Get
            Return _DisplayDB
        End Get
        Set(ByVal value As Boolean)
            _DisplayDB = value
            DBType.Visible = value
            DBevel.Visible = value
        End Set
    End Property
    Public Property DisplayFB() As Boolean
        Get
            Return _DisplayFB
        End Get
        Set(ByVal value As Boolean)
            _DisplayFB = value
            FBType.Visible = value
            FBevel.Visible = value
        End Set
    End Property

    Public Sub SetLanguage()
        BevelBox.Text = MyLanguage.GetString(7, 9, 0)
        Bevel8PType.Text = MyLanguage.GetString(7, 9, 1)
        DBType.Text = MyLanguage.GetString(7, 9, 2)
        FBType.Text = MyLanguage.GetString(7, 9, 3)
        UnitStr.Text = MyLanguage.GetString(7, 9, 4)
    End Sub

    Private Function PointBoxes() As TextBox()
        Return New TextBox() {Bevel0, Bevel1, Bevel2, Bevel3, Bevel4, Bevel5, Bevel6, Bevel7}
    End Function

    Private Sub ShowBevel()
        Dim Boxes() As TextBox = PointBoxes()
        Dim t As BevelType = _NowBevel.Type
        For i As Integer = 0 To 7
            Boxes(i).Text = Math.Round(Rtoa(_NowBevel.Bevels(i)), 3).ToString
        Next
        DBevel.Text = Math.Round(Rtoa(_NowBevel.D_Bevel), 3).ToString
        FBevel.Text = Math.Round(Rtoa(_NowBevel.F_Bevel), 3).ToString
        Bevel8PType.Checked = (t = BevelType.DynamicBevel_8Point)
        DBType.Checked = (t = BevelType.DynamicBevel)
        FBType.Checked = (t = BevelType.FixationBevel)
    End Sub

    Private Sub BevelType_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Bevel8PType.CheckedChanged, DBType.CheckedChanged, FBType.CheckedChanged
        ' Only the button being checked sets the type; the one being cleared changes nothing.
        If sender Is Bevel8PType AndAlso Bevel8PType.Checked Then _NowBevel.Type = BevelType.DynamicBevel_8Point
        If sender Is DBType AndAlso DBType.Checked Then _NowBevel.Type = BevelType.DynamicBevel
        If sender Is FBType AndAlso FBType.Checked Then _NowBevel.Type = BevelType.FixationBevel
        Bevel8PPanel.Enabled = Bevel8PType.Checked
        DBevel.Enabled = DBType.Checked
        FBevel.Enabled = FBType.Checked
    End Sub

    ''' <summary>
    ''' Only a box the user changed is written, so shown (rounded) values are not written back.
    ''' </summary>
    Private Sub Value_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Bevel0.Leave, Bevel1.Leave, Bevel2.Leave, Bevel3.Leave, Bevel4.Leave, Bevel5.Leave, Bevel6.Leave, Bevel7.Leave, DBevel.Leave, FBevel.Leave
        Dim Box As TextBox = CType(sender, TextBox)
        If Not Box.Modified Then Exit Sub
        Dim i As Integer = Array.IndexOf(PointBoxes(), Box)
        ' The xBevel setters cap each value at 45 degrees; ShowBevel then shows what was kept.
        If i >= 0 Then
            Dim Bvs() As Double = CType(_NowBevel.Bevels.Clone, Double())
            Bvs(i) = Ator(Val(Box.Text))
            _NowBevel.Bevels = Bvs
        ElseIf Box Is DBevel Then
            _NowBevel.D_Bevel = Ator(Val(Box.Text))
        Else
            _NowBevel.F_Bevel = Ator(Val(Box.Text))
        End If
        ShowBevel()
    End Sub

    Private Sub Value_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Bevel0.KeyPress, Bevel1.KeyPress, Bevel2.KeyPress, Bevel3.KeyPress, Bevel4.KeyPress, Bevel5.KeyPress, Bevel6.KeyPress, Bevel7.KeyPress, DBevel.KeyPress, FBevel.KeyPress
        Dim allowch As String = "-0123456789." + Chr(8)
        If allowch.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The edit forms copy NowBevel back in their LostFocus handlers, but while a box inside has
    ''' the focus this control only gets Leave, so Leave raises LostFocus too.
    ''' </summary>
    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        MyBase.OnLeave(e)
        OnLostFocus(e)
    End Sub
End Class
