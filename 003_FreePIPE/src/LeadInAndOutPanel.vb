''' <summary>
''' Provides a panel where the user turns lead-in and lead-out on or off and picks or types a length
''' for each from a list of preset values. The constructor fills the preset list. Load copies that
''' list into both combo boxes, shows the stored lengths, and runs the checkbox handlers so each
''' length area's enabled state matches its checkbox. The length fields and the combo text are kept
''' in step both ways: the property setters write the value into the text, and text or selection
''' changes parse the text back into the fields. LenList must be replaced before Load to change the
''' combo items.
''' </summary>
Public Class LeadInAndOutPanel

    ''' <summary>
    ''' Load iterates this list as Double, so any list assigned through LenList must hold values
    ''' convertible to Double.
    ''' </summary>
    Private _LenList As New ArrayList
    ''' <summary>
    ''' This default of 10 is shown until a caller sets LeadInLength or the user edits the text.
    ''' </summary>
    Private _LeadInLength As Double = 10
    Private _LeadOutLength As Double = 10

    Private Sub LeadInAndOutPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Load the comboboxes and the check conditions
        LeadInLen.Items.Clear()
        LeadOutLen.Items.Clear()
        For Each Item As Double In _LenList
            LeadInLen.Items.Add(Item.ToString)
            LeadOutLen.Items.Add(Item.ToString)
        Next
        LeadInLen.Text = _LeadInLength.ToString
        LeadOutLen.Text = _LeadOutLength.ToString
        ' CheckedChanged fires only on a change, so calling the handlers directly matches the
        ' enabled panels to the checkboxes' initial state.
        LeadInONOFF_CheckedChanged(sender, e)
        LeadOutONOFF_CheckedChanged(sender, e)
    End Sub
    Public Sub SetLanguage()
        LeadInAndOutBox.Text = MyLanguage.GetString(10, 10, 0)
        LeadInBox.Text = MyLanguage.GetString(10, 10, 1)
        LeadInONOFF.Text = MyLanguage.GetString(10, 10, 2)
        LeadInLenStr.Text = MyLanguage.GetString(10, 10, 3)
        LeadOutBox.Text = MyLanguage.GetString(10, 10, 5)
        LeadOutONOFF.Text = MyLanguage.GetString(10, 10, 6)
        LeadOutLenStr.Text = MyLanguage.GetString(10, 10, 7)
    End Sub
    ''' <summary>
    ''' Enabling or disabling the whole group box greys out the checkbox and its length together.
    ''' </summary>
    Public Property HaveLeadIn() As Boolean
        Get
            Return LeadInBox.Enabled
        End Get
        Set(ByVal value As Boolean)
            LeadInBox.Enabled = value
        End Set
    End Property
    Public Property HaveLeadOut() As Boolean
        Get
            Return LeadOutBox.Enabled
        End Get
        Set(ByVal value As Boolean)
            LeadOutBox.Enabled = value
        End Set
    End Property
    Public Property LeadInON() As Boolean
        Get
            Return LeadInONOFF.Checked
        End Get
        Set(ByVal value As Boolean)
            LeadInONOFF.Checked = value
        End Set
    End Property
    Public Property LeadOutON() As Boolean
        Get
            Return LeadOutONOFF.Checked
        End Get
        Set(ByVal value As Boolean)
            LeadOutONOFF.Checked = value
        End Set
    End Property
    Public Property LenList() As ArrayList
        Get
            Return _LenList
        End Get
        Set(ByVal value As ArrayList)
            _LenList = value
        End Set
    End Property
    Public Property LeadInLength() As Double
        Get
            Return _LeadInLength
        End Get
        Set(ByVal value As Double)
            _LeadInLength = value
            ' The text is rewritten only when its parsed value differs, so "10.0" is left alone
            ' for 10. Setting 12 while the text is "8" writes "12". That raises TextChanged, which
            ' parses 12 back into the field.
            If Val(LeadInLen.Text) <> _LeadInLength Then
                LeadInLen.Text = _LeadInLength.ToString
            End If
        End Set
    End Property
    Public Property LeadOutLength() As Double
        Get
            Return _LeadOutLength
        End Get
        Set(ByVal value As Double)
            _LeadOutLength = value
            If Val(LeadOutLen.Text) <> _LeadOutLength Then
                LeadOutLen.Text = _LeadOutLength.ToString
            End If
        End Set
    End Property

    Private Sub LeadInONOFF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeadInONOFF.CheckedChanged
        ' The panel's Enabled state follows the checkbox, so its contents can be used only while
        ' lead-in is on.
        TableLayoutPanel6.Enabled = LeadInONOFF.Checked
    End Sub
    Private Sub LeadOutONOFF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeadOutONOFF.CheckedChanged
        TableLayoutPanel7.Enabled = LeadOutONOFF.Checked
    End Sub
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _LenList.Add(4.0#)
        ' Together with 4.0 above, the presets run from 4 to 15 in steps of 1, twelve values, and
        ' include the default of 10.
        _LenList.Add(5.0#)
        _LenList.Add(6.0#)
        _LenList.Add(7.0#)
        _LenList.Add(8.0#)
        _LenList.Add(9.0#)
        _LenList.Add(10.0#)
        _LenList.Add(11.0#)
        _LenList.Add(12.0#)
        _LenList.Add(13.0#)
        _LenList.Add(14.0#)
        _LenList.Add(15.0#)
    End Sub

    Private Sub LeadInLen_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles LeadInLen.KeyPress
        Dim ValidKeyString As String = "0123456789." & vbBack
        ' Only digits, the dot and backspace get through. Typed text is later read by Val, which
        ' stops at the first character it cannot parse, so "12.5.3" gives 12.5.
        If ValidKeyString.IndexOf(e.KeyChar) = -1 Then   ' Is it a valid character?
            e.Handled = True          ' No. Disable this character.        
        End If
    End Sub

    Private Sub LeadInLen_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LeadInLen.SelectedValueChanged, LeadInLen.TextChanged
        ' This handles both picking from the list and typing. Val returns 0 for empty text, so
        ' clearing the box sets the length to 0.
        _LeadInLength = Val(LeadInLen.Text)
    End Sub

    Private Sub LeadOutLen_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles LeadOutLen.KeyPress
        Dim ValidKeyString As String = "0123456789." & vbBack
        If ValidKeyString.IndexOf(e.KeyChar) = -1 Then   ' Is it a valid character?
            e.Handled = True          ' No. Disable this character.        
        End If
    End Sub

    Private Sub LeadOutLen_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LeadOutLen.SelectedValueChanged, LeadOutLen.TextChanged
        ' This mirrors the lead-in handler, so an empty lead-out box also gives a length of 0.
        _LeadOutLength = Val(LeadOutLen.Text)
    End Sub

    Private Sub LeadInLen_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LeadInLen.SelectedIndexChanged
    End Sub

    Private Sub LeadOutLen_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LeadOutLen.SelectedIndexChanged
    End Sub
End Class
