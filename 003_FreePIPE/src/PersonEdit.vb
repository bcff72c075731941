' Lets the user edit the shared Persons list in a grid and save it back. On load, ListToTable
' turns Persons into a typed DataTable (NDT), and the grid is filled unbound from that table's
' columns and rows. Combo and calendar editors stand in for the sex and birthday columns. Saving
' commits the pending edit, and TableToList rebuilds a new list from the grid through GridToTable.
' Persons is replaced and SavePersons runs only when that rebuild succeeds. NDT must be built
' before the grid is filled or edited.
Imports System.Collections
Imports System.Windows.Forms

Public Class PersonEdit
    ''' <summary>
    ''' The table built at load. It sets the grid's column order and types and serves as the
    ''' template passed to GridToTable and SetGridRowDefaults.
    ''' </summary>
    Private NDT As Data.DataTable

    ''' <summary>
    ''' Column positions matter: TableToList reads rows by index. The order is 0 ID, 1 name, 2
    ''' birthday, 3 sex, 4 company, 5 address, 6 email, 7 fax, 8 telephone and 9 note. Sex and
    ''' company are added in the opposite order to their GetString indexes.
    ''' </summary>
    Private Function ListToTable() As Data.DataTable

        Dim T As New Data.DataTable

        Try


            ' The ID column numbers rows 1, 2, 3 and so on as Rows.Add creates them, so it never
            ' has to be set by hand.
            Dim dc As New Data.DataColumn(MyLanguage.GetString(4, 4, 0), GetType(Long))
            dc.AllowDBNull = False
            dc.AutoIncrement = True
            dc.AutoIncrementSeed = 1
            dc.AutoIncrementStep = 1
            T.Columns.Add(dc)


            dc = New Data.DataColumn(MyLanguage.GetString(4, 4, 1), GetType(String))
            dc.AllowDBNull = False
            dc.DefaultValue = "FreeCAM"

            T.Columns.Add(dc)

            dc = New Data.DataColumn(MyLanguage.GetString(4, 4, 2), GetType(Date))
            ' These defaults only fill columns a row never sets. The loop below sets every column
            ' except ID.
            dc.DefaultValue = CDate("1990-1-1")
            T.Columns.Add(dc)

            dc = New Data.DataColumn(MyLanguage.GetString(4, 4, 4), GetType(SexType))
            dc.DefaultValue = SexType.Male
            T.Columns.Add(dc)

            dc = New Data.DataColumn(MyLanguage.GetString(4, 4, 3), GetType(String))
            dc.DefaultValue = "EVNELOR"
            T.Columns.Add(dc)

            dc = New Data.DataColumn(MyLanguage.GetString(4, 4, 5), GetType(String))
            dc.DefaultValue = ""
            T.Columns.Add(dc)

            dc = New Data.DataColumn(MyLanguage.GetString(4, 4, 6), GetType(String))
            dc.DefaultValue = ""
            T.Columns.Add(dc)

            dc = New Data.DataColumn(MyLanguage.GetString(4, 4, 7), GetType(String))
            dc.DefaultValue = ""
            T.Columns.Add(dc)
            dc = New Data.DataColumn(MyLanguage.GetString(4, 4, 8), GetType(String))
            dc.DefaultValue = ""
            T.Columns.Add(dc)

            dc = New Data.DataColumn(MyLanguage.GetString(4, 4, 9), GetType(String))
            dc.DefaultValue = ""
            T.Columns.Add(dc)
            Dim i As Long

            Dim tmp As xPerson
            Dim dr As Data.DataRow

            ' Rows.Add() with no arguments creates the row already populated with the ID and the
            ' defaults, and each field is then overwritten from the person.
            For i = 0 To Persons.Count - 1
                tmp = Persons(i)
                
                dr = T.Rows.Add()
                dr(MyLanguage.GetString(4, 4, 1)) = tmp.Name
                dr(MyLanguage.GetString(4, 4, 2)) = tmp.Birthday
                dr(MyLanguage.GetString(4, 4, 4)) = tmp.Sex
                dr(MyLanguage.GetString(4, 4, 3)) = tmp.CompanoyName
                dr(MyLanguage.GetString(4, 4, 5)) = tmp.Address
                dr(MyLanguage.GetString(4, 4, 6)) = tmp.Email
                dr(MyLanguage.GetString(4, 4, 7)) = tmp.Fax
                dr(MyLanguage.GetString(4, 4, 8)) = tmp.Telephone
                dr(MyLanguage.GetString(4, 4, 9)) = tmp.Note

            Next

            ' Uniqueness is switched on only after filling. If two persons share a name, this
            ' throws, and the empty Catch returns the filled table without the constraint. Any
            ' earlier failure likewise returns whatever was built so far.
            T.Columns(1).Unique = True
        Catch expr As Exception
        End Try
        Return T
    End Function

    Private Function TableToList() As ArrayList
        Dim al As New ArrayList

        PersonsView.EndEdit()
        ' The grid's rows go through a copy of the table, so its rules hold (see GridToTable).
        Dim T As Data.DataTable = GridToTable(PersonsView, NDT)

        Try
            Dim i As Long
            For i = 0 To T.Rows.Count - 1
                ' A row with an empty name is dropped. Clearing a person's name therefore removes
                ' them on save.
                If T.Rows(i).Item(1) <> "" Then
                    ' The person is created with placeholder values that are all overwritten
                    ' below. Item indexes follow the column order set in ListToTable.
                    Dim t1 As New xPerson("", "1980-1-1", SexType.Male, "N/A", "N/A", "N/A", "N/A", "N/A", "N/A", "")
                    t1.Name = T.Rows(i).Item(1)
                    t1.Birthday = T.Rows(i).Item(2)
                    t1.Sex = T.Rows(i).Item(3)
                    t1.CompanoyName = T.Rows(i).Item(4)
                    t1.Address = T.Rows(i).Item(5)
                    t1.Email = T.Rows(i).Item(6)
                    t1.Fax = T.Rows(i).Item(7)
                    t1.Telephone = T.Rows(i).Item(8)
                    ' The note alone is guarded, so a note that cannot be assigned becomes an
                    ' empty string instead of failing the whole list.
                    Try
                        t1.Note = T.Rows(i).Item(9)
                    Catch exp As Exception
                        t1.Note = ""
                    End Try

                    al.Add(t1)
                End If

            Next
        Catch exp As Exception
            ' After an error, Nothing is returned, so the stored list is kept.
            MsgBox(exp.Message)
            Return Nothing
        End Try
        Return al
    End Function

    ''' <summary>
    ''' Me.Close in OK and Cancel also raises this event, so the save prompt appears after those
    ''' buttons too. Answering Yes after OK saves a second time.
    ''' </summary>
    Private Sub PersonEdit_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If MsgBox("是否保存您所作的修改？", vbYesNo, "保存修改") = MsgBoxResult.Yes Then
            SaveToolStripMenuItem_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' SetLanguage runs first so the captions are set before the form shows.
    ''' </summary>
    Private Sub PersonList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetLanguage()
        ' An empty list gets one default person, so the grid always starts with at least one row.
        If Persons.Count = 0 Then
            Persons.Add(New xPerson("FreeCAM", "1980-1-1", SexType.Male, "N/A", "N/A", "N/A", "N/A", "N/A", "N/A", ""))
        End If
        NDT = Me.ListToTable()
        ' The Value items are what the combo writes into the sex cell under .NET.
        Dim T As New Data.DataTable(MyLanguage.GetString(4, 4, 4))
        T.Columns.Add("Display", GetType(String))
        T.Columns.Add("Value", GetType(SexType))

        T.Rows.Add("Male", SexType.Male)
        T.Rows.Add("Female", SexType.Female)

        Dim d_combo As New DataGridViewComboBoxColumn
        d_combo.DataPropertyName = MyLanguage.GetString(4, 4, 4)
        d_combo.DataSource = T
        d_combo.ValueMember = "Value"
        d_combo.DisplayMember = "Display"
        d_combo.Name = MyLanguage.GetString(4, 4, 4)


        Dim d_calendar As New CalendarColumn
        d_calendar.DataPropertyName = MyLanguage.GetString(4, 4, 2)
        d_calendar.Name = MyLanguage.GetString(4, 4, 2)

        ' The grid holds the table's columns and values unbound: a bound grid under Mono adds a
        ' table row on entering its new row and again from the position change that follows.
        ' The combo and calendar editors take the sex and birthday columns' places.
        For Each dc As Data.DataColumn In NDT.Columns
            If dc.ColumnName = d_combo.Name Then
                PersonsView.Columns.Add(d_combo)
            ElseIf dc.ColumnName = d_calendar.Name Then
                PersonsView.Columns.Add(d_calendar)
            Else
                PersonsView.Columns(PersonsView.Columns.Add(dc.ColumnName, dc.ColumnName)).ValueType = dc.DataType
            End If
        Next
        ' The cells are filled in column order from ItemArray, which works because the grid
        ' columns were added in NDT's column order.
        For Each dr As Data.DataRow In NDT.Rows
            ' The combo shows the sex's name, so its cell holds the SexType itself.
            PersonsView.Rows(PersonsView.Rows.Add(dr.ItemArray)).Cells(d_combo.Name).Value = CType(dr(d_combo.Name), SexType)
        Next
        PersonsView.AutoResizeColumns()
        PersonsView.AllowUserToDeleteRows = True


    End Sub

    ''' <summary>
    ''' EndEdit commits a cell still being typed in, so its value is included in the rebuilt list.
    ''' </summary>
    Private Sub OK_Button_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        PersonsView.EndEdit()
        Dim NewList As ArrayList = TableToList()
        ' A Nothing result means TableToList already reported an error. The form stays open and
        ' Persons is left as it was.
        If NewList Is Nothing Then Exit Sub
        Persons = NewList

        SavePersons("")
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Me.Close()
    End Sub

    ''' <summary>
    ''' Nothing is written here. Grid edits are simply discarded, apart from the save prompt raised
    ''' by closing.
    ''' </summary>
    Private Sub Cancel_Button_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        PersonsView.EndEdit()
        Dim NewList As ArrayList = TableToList()
        If NewList Is Nothing Then Exit Sub
        Persons = NewList

        SavePersons("")


    End Sub

    ''' <summary>
    ''' Quitting behaves exactly like Cancel, including the DialogResult.
    ''' </summary>
    Private Sub QuitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuitToolStripMenuItem.Click
        Cancel_Button_Click_1(sender, e)
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        ' Only the row of the first selected cell is removed, even when cells in several rows are
        ' selected.
        If PersonsView.SelectedCells.Count = 0 Then Exit Sub
        Dim id As Long = PersonsView.SelectedCells(0).RowIndex
        Dim dr As DataGridViewRow = PersonsView.Rows(id)
        ' The grid's placeholder row for new entries cannot be removed, so it is skipped.
        If dr.IsNewRow Then Exit Sub
        ' The confirmation text includes the cell at index 1, which holds the name. The row leaves
        ' only the grid; Persons changes on the next save.
        If MsgBox(MyLanguage.GetString(4, 5, 1) & dr.Cells(1).Value & MyLanguage.GetString(4, 5, 2), MsgBoxStyle.YesNo, MyLanguage.GetString(4, 5, 0)) = vbYes Then
            PersonsView.Rows.RemoveAt(id)
        End If
    End Sub

    ''' <summary>
    ''' Runs after every cell edit and relies on NDT, which Load sets before the grid can be edited.
    ''' </summary>
    Private Sub PersonsView_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles PersonsView.CellEndEdit
        SetGridRowDefaults(PersonsView, e.RowIndex, NDT)
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Dim da As New About
        da.ShowDialog()
    End Sub
    ''' <summary>
    ''' Every caption comes from MyLanguage. The first index is 4 throughout this form, and the
    ''' second selects the group: 0 the title, 1 the file menu, 2 the edit menu, 3 the help menu.
    ''' </summary>
    Private Sub SetLanguage()
        Me.Text = MyLanguage.GetString(4, 0, 0)
        Me.FileToolStripMenuItem.Text = MyLanguage.GetString(4, 1, 0)
        Me.SaveToolStripMenuItem.Text = MyLanguage.GetString(4, 1, 1)
        Me.QuitToolStripMenuItem.Text = MyLanguage.GetString(4, 1, 2)
        Me.EditToolStripMenuItem.Text = MyLanguage.GetString(4, 2, 0)
        Me.DeleteToolStripMenuItem.Text = MyLanguage.GetString(4, 2, 1)
        Me.HelpToolStripMenuItem.Text = MyLanguage.GetString(4, 3, 0)
        Me.AboutToolStripMenuItem.Text = MyLanguage.GetString(4, 3, 1)
    End Sub

    
End Class
