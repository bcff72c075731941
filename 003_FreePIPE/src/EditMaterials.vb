' Lets the user edit the shared materials list in a grid and save it back. On load, ListToTable
' copies General.Materails into the DataTable NDT. NDT's columns and values then fill the unbound
' grid, with the cut type shown through a drop-down. NDT stays as the schema: each finished cell
' edit passes it to SetGridRowDefaults, and Save passes it to GridToTable before TableToList turns
' the rows back into xMaterial objects. Save replaces General.Materails and calls SaveMaterails,
' and closing the form by any route first asks whether to save.
Imports System.Windows.Forms

Public Class EditMaterials

 
    ''' <summary>
    ''' Built once at load by ListToTable; the grid columns and TableToList's positional indexes
    ''' rely on its column names, types and order.
    ''' </summary>
    Private NDT As DataTable

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Close raises FormClosing, so Exit also goes through the save prompt.
        Me.Close()
    End Sub

    Public Sub New()

        ' 此调用是必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub

    Private Sub EditMaterials_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The prompt appears on every close, even right after a save. A Yes runs the Save handler.
        ' If TableToList fails, the error is shown and the form still closes, with the stored list
        ' unchanged.
        If MsgBox("是否保存您所作的修改？", vbYesNo + vbDefaultButton1, "保存修改") = vbYes Then
            Me.SaveToolStripMenuItem_Click(sender, e)
        End If

    End Sub

    Private Sub EditMaterials_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetLanguage()
        NDT = ListToTable()

        ' Each row pairs an English display name with its CutStyle value; the combo column shows
        ' Display and stores Value.
        Dim CutStyleTable As New DataTable(General.MyLanguage.GetString(3, 4, 4))
        CutStyleTable.Columns.Add("Display", GetType(String))
        CutStyleTable.Columns.Add("Value", GetType(CutStyle))

        CutStyleTable.Rows.Add("Oxygen", CutStyle.Oxygen)
        CutStyleTable.Rows.Add("Plasma", CutStyle.Plasma)
        CutStyleTable.Rows.Add("OxygenOrPlasma", CutStyle.OxygenOrPlasma)
        CutStyleTable.Rows.Add("Laser", CutStyle.Laser)
        CutStyleTable.Rows.Add("OxygenOrLaser", CutStyle.OxygenOrLaser)
        CutStyleTable.Rows.Add("PlasmaOrLaser", CutStyle.PlasmaOrLaser)
        CutStyleTable.Rows.Add("OxygenOrPlasmaOrLaser", CutStyle.OxygenOrPlasmaOrLaser)

        CutStyleTable.Rows.Add("Waterpower", CutStyle.Waterpower)
        CutStyleTable.Rows.Add("OxygenOrWaterpower", CutStyle.OxygenOrWaterpower)
        CutStyleTable.Rows.Add("PlasmaOrWaterpower", CutStyle.PlasmaOrWaterpower)
        CutStyleTable.Rows.Add("OxygenOrPlasmaOrWaterpower", CutStyle.OxygenOrPlasmaOrWaterpower)

        CutStyleTable.Rows.Add("LaserOrWaterpower", CutStyle.LaserOrWaterpower)
        CutStyleTable.Rows.Add("OxygenOrLaserOrWaterpower", CutStyle.OxygenOrLaserOrWaterpower)
        CutStyleTable.Rows.Add("PlasmaOrLaserOrWaterpower", CutStyle.PlasmaOrLaserOrWaterpower)

        CutStyleTable.Rows.Add("All", CutStyle.All)

        Dim colType As New DataGridViewComboBoxColumn()
        ' DataPropertyName and Name both take the cut-type column's localized name, which is how
        ' the loop below finds the table column to replace.
        colType.DataPropertyName = General.MyLanguage.GetString(3, 4, 4)
        colType.DataSource = CutStyleTable
        colType.ValueMember = "Value"
        colType.DisplayMember = "Display"
        colType.Name = General.MyLanguage.GetString(3, 4, 4)
        ' The grid holds the table's columns and values unbound: a bound grid under Mono adds a
        ' table row on entering its new row and again from the position change that follows.
        ' The drop-down takes the cut-type column's place.
        For Each dc As DataColumn In NDT.Columns
            Dim ci As Integer
            ' Columns.Add returns the new column's index. ValueType then makes the grid keep typed
            ' values (Long, Double, CutStyle) like the table's.
            If dc.ColumnName = colType.Name Then ci = MaterialsView.Columns.Add(colType) Else ci = MaterialsView.Columns.Add(dc.ColumnName, dc.ColumnName)
            MaterialsView.Columns(ci).ValueType = dc.DataType
        Next
        ' Each ItemArray holds all eight fields in table order, serial number included, so values
        ' line up with the grid columns by position.
        For Each dr As DataRow In NDT.Rows
            ' The drop-down shows the cut type's name, so its cell holds the CutStyle itself.
            MaterialsView.Rows(MaterialsView.Rows.Add(dr.ItemArray)).Cells(colType.Name).Value = CType(dr(colType.Name), CutStyle)
        Next
        MaterialsView.AutoResizeColumns()
        ' Deleted rows leave only the grid; the stored list changes on Save.
        MaterialsView.AllowUserToDeleteRows = True


    End Sub

    Private Function ListToTable() As DataTable
        Dim entTable As New DataTable '定义一个datatable接受数组中的数据 
        Try

            ' Serial column: rows added without a value get 1, 2, 3 and so on in load order.
            Dim SN_Column As New DataColumn(General.MyLanguage.GetString(3, 4, 0), GetType(Long))
            SN_Column.AllowDBNull = False
            SN_Column.AutoIncrement = True
            SN_Column.AutoIncrementSeed = 1
            SN_Column.AutoIncrementStep = 1
            entTable.Columns.Add(SN_Column)

            Dim Name_Column As New DataColumn(General.MyLanguage.GetString(3, 4, 1), GetType(String))
            Name_Column.AllowDBNull = False
            ' The defaults here (Q235-A, Mild Steel, 7.85, All, 235, 440, empty note) fill any row
            ' created without values.
            Name_Column.DefaultValue = "Q235-A"
            entTable.Columns.Add(Name_Column)

            Dim Grade_Column As New DataColumn(General.MyLanguage.GetString(3, 4, 2), GetType(String))
            Grade_Column.DefaultValue = "Mild Steel"
            entTable.Columns.Add(Grade_Column)

            Dim Density_Column As New DataColumn(General.MyLanguage.GetString(3, 4, 3), GetType(Double))
            Density_Column.DefaultValue = 7.85
            entTable.Columns.Add(Density_Column)

            Dim CutType_Column As New DataColumn(General.MyLanguage.GetString(3, 4, 4), GetType(CutStyle))
            CutType_Column.DefaultValue = CutStyle.All
            entTable.Columns.Add(CutType_Column)

            Dim Yield_Column As New DataColumn(General.MyLanguage.GetString(3, 4, 5), GetType(Double))
            Yield_Column.DefaultValue = 235.0
            entTable.Columns.Add(Yield_Column)

            Dim Tensile_Column As New DataColumn(General.MyLanguage.GetString(3, 4, 6), GetType(Double))
            Tensile_Column.DefaultValue = 440.0
            entTable.Columns.Add(Tensile_Column)

            Dim Note_Column As New DataColumn(General.MyLanguage.GetString(3, 4, 7), GetType(String))
            Note_Column.DefaultValue = ""
            entTable.Columns.Add(Note_Column)

            Dim i As Long
            ' An empty list gives a table with columns and no rows.
            For i = 0 To General.Materails.Count - 1
                Dim rawMat As xMaterial = General.Materails(i)
                ' Rows.Add with no values creates a row of column defaults plus the next serial
                ' number. Each field is then overwritten from the material.
                Dim entRow As DataRow = entTable.Rows.Add 
                entRow(General.MyLanguage.GetString(3, 4, 1)) = rawMat.Name
                entRow(General.MyLanguage.GetString(3, 4, 2)) = rawMat.Grade
                entRow(General.MyLanguage.GetString(3, 4, 3)) = rawMat.Density
                entRow(General.MyLanguage.GetString(3, 4, 4)) = rawMat.CutType
                entRow(General.MyLanguage.GetString(3, 4, 5)) = rawMat.Yield
                entRow(General.MyLanguage.GetString(3, 4, 6)) = rawMat.Tensile
                entRow(General.MyLanguage.GetString(3, 4, 7)) = rawMat.Note
            Next
            ' Name uniqueness is applied only after all rows are loaded. Any exception while
            ' building is swallowed, and the table built so far is returned.
            entTable.Columns(1).Unique = True
        Catch ex As Exception
        End Try
        Return entTable
    End Function
    Private Function TableToList() As ArrayList
        Dim results As New ArrayList
        ' Committing the cell still being edited makes its value part of the copy.
        Me.MaterialsView.EndEdit()
        ' The grid's rows go through a copy of the table, so its rules hold (see GridToTable).
        Dim rawTable As DataTable = GridToTable(MaterialsView, NDT)
        Try
            Dim i As Long
            For i = 0 To rawTable.Rows.Count - 1
                ' Rows with an empty name are skipped. Indexes 1 to 7 follow ListToTable's column
                ' order: name, grade, density, cut type, yield, tensile, note.
                If rawTable.Rows(i)(1) <> "" Then

                    ' The constructor values are placeholders; each field is assigned from the row
                    ' below.
                    Dim rawMaterial As New xMaterial("Q235-A", "235", 7.85, CutStyle.All, 235, 410, "")

                    rawMaterial.Name = rawTable.Rows(i)(1)
                    rawMaterial.Grade = rawTable.Rows(i)(2)
                    rawMaterial.Density = rawTable.Rows(i)(3)
                    rawMaterial.CutType = rawTable.Rows(i)(4)
                    rawMaterial.Yield = rawTable.Rows(i)(5)
                    rawMaterial.Tensile = rawTable.Rows(i)(6)
                    ' The note is read in its own Try, so a note that can't be read as text
                    ' becomes an empty string instead of aborting the whole save.
                    Try
                        rawMaterial.Note = rawTable.Rows(i)(7)
                    Catch ex As Exception
                        rawMaterial.Note = ""
                    End Try
                    results.Add(rawMaterial)
                End If
            Next
        Catch ex As Exception
            ' After an error, the message is shown and Nothing is returned, so Save keeps the
            ' stored list.
            MsgBox(ex.Message)
            Return Nothing
        End Try

        Return results

    End Function

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        Me.MaterialsView.EndEdit()
        Dim newList As ArrayList = TableToList()
        ' Returning here leaves both General.Materails and the saved file as they were.
        If newList Is Nothing Then Return
        General.Materails = newList
        General.SaveMaterails("")
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        If MaterialsView.SelectedCells.Count = 0 Then Return
        ' Only the row of the first selected cell is considered, even when cells in several rows
        ' are selected.
        Dim delRow As Long = MaterialsView.SelectedCells(0).RowIndex

        Dim dg As DataGridViewRow = MaterialsView.Rows(delRow)
        ' The grid's blank new-row placeholder holds no material and can't be removed.
        If dg.IsNewRow Then Return
        ' The confirmation names the material by its name cell, column 1.
        If MsgBox(General.MyLanguage.GetString(3, 5, 1) & dg.Cells(1).Value & General.MyLanguage.GetString(3, 5, 2), vbYesNo, General.MyLanguage.GetString(3, 5, 0)) = vbYes Then
            Me.MaterialsView.Rows.RemoveAt(delRow)
        End If

    End Sub


    Private Sub MaterialsView_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles MaterialsView.CellEndEdit
        SetGridRowDefaults(MaterialsView, e.RowIndex, NDT)
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        ' Shown modeless with this form as owner, so editing can continue.
        Dim aboutForm = New About
        aboutForm.Show(Me)
    End Sub

    ''' <summary>
    ''' All texts come from section 3 of the language strings, the same section that ListToTable
    ''' uses for the column names.
    ''' </summary>
    Private Sub SetLanguage()

        Me.Text = General.MyLanguage.GetString(3, 0, 0)

        Me.FToolStripMenuItem.Text = General.MyLanguage.GetString(3, 1, 0)
        Me.SaveToolStripMenuItem.Text = General.MyLanguage.GetString(3, 1, 1)
        Me.ExitToolStripMenuItem.Text = General.MyLanguage.GetString(3, 1, 2)

        Me.EditToolStripMenuItem.Text = General.MyLanguage.GetString(3, 2, 0)
        Me.DeleteToolStripMenuItem.Text = General.MyLanguage.GetString(3, 2, 1)

        Me.HelpToolStripMenuItem.Text = General.MyLanguage.GetString(3, 3, 0)
        Me.HelpToolStripMenuItem1.Text = General.MyLanguage.GetString(3, 3, 1)
        Me.AboutToolStripMenuItem.Text = General.MyLanguage.GetString(3, 3, 2)
    End Sub

    Private Sub HelpToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem1.Click
        General.HelpShow()
    End Sub

End Class
