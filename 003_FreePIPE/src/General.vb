Imports System.IO
Imports vdControls

''' <summary>
''' Program-wide state (settings, language, dongle, materials, operators) and the shared file and
''' catalogue helpers. The start-up creates MySet first, then MyLanguage, then MyDog.
''' </summary>
Public Module General
    Public MyLanguage As xLanguage
    Public MySet As xSetting
    Public MyDog As xSoftLocker
    ''' <summary>Operators (xPerson). Login selects the first one, so it must not be empty then.</summary>
    Public Persons As New ArrayList
    ''' <summary>Materials (xMaterial) with unique names.</summary>
    Public Materails As New ArrayList

    Public Const D1 As Double = Math.PI / 180
    Public Const D90 As Double = Math.PI / 2
    Public Const D179 As Double = 179 * Math.PI / 180

    Public Function Rtoa(ByVal Rad As Double) As Double
        Return Rad * 180 / Math.PI
    End Function
    Public Function Ator(ByVal Ang As Double) As Double
        Return Ang * Math.PI / 180
    End Function

    ''' <summary>
    ''' The start-up, before Main shows Login. xSetting reads GetPath() and the language list, and
    ''' xLanguage reads MySet.Language, so this order must stay. The settings' setters ask their
    ''' questions in MyLanguage, so the saved values are read again once it is loaded.
    ''' </summary>
    Public Sub StartUp()
        ' Val reads numbers with a "." in every culture, so numbers are written with one too.
        Dim Numbers As Globalization.CultureInfo = CType(Threading.Thread.CurrentThread.CurrentCulture.Clone(), Globalization.CultureInfo)
        Numbers.NumberFormat = Globalization.CultureInfo.InvariantCulture.NumberFormat
        Threading.Thread.CurrentThread.CurrentCulture = Numbers
        MySet = New xSetting
        MyLanguage = New xLanguage
        MySet.ReadMe()
        ' With no dongle found, the program goes on unlicensed.
        MyDog = New xSoftLocker
        LoadMaterails("")
        LoadPersons("")
    End Sub

    ''' <summary>
    ''' The program folder, without a trailing separator.
    ''' </summary>
    Public Function GetPath() As String
        Return AppDomain.CurrentDomain.BaseDirectory.TrimEnd("\"c, "/"c)
    End Function

    ''' <summary>
    ''' The names of Languages\*.txt without their extension.
    ''' </summary>
    Public Function GetLanguages() As String()
        Dim Lgs As New ArrayList
        For Each FileName As String In GetAllFiles(GetPath() & "\Languages", "*.txt")
            Lgs.Add(Path.GetFileNameWithoutExtension(FileName))
        Next
        Return CType(Lgs.ToArray(GetType(String)), String())
    End Function

    ''' <summary>
    ''' Full paths of the files in Folder matching Pattern, sorted by name so that an index into
    ''' the list stays valid between runs. A missing folder gives an empty list.
    ''' </summary>
    Public Function GetAllFiles(ByVal Folder As String, ByVal Pattern As String) As ArrayList
        Dim Files As New ArrayList
        Try
            Dim Names() As String = Directory.GetFiles(Folder, Pattern)
            Array.Sort(Names, StringComparer.OrdinalIgnoreCase)
            Files.AddRange(Names)
        Catch ex As Exception
        End Try
        Return Files
    End Function

#Region " Pipe sizes "
    ''' <summary>
    ''' Reads Data\PipeSizes.txt, one line per outside diameter: "OD:t1,t2,...". Each entry is a
    ''' String() holding the OD and then its thicknesses.
    ''' </summary>
    Private Function ReadPipeSizes() As ArrayList
        Dim Sizes As New ArrayList
        For Each Line As String In ReadFile(GetPath() & "\Data\PipeSizes.txt")
            Line = Trim(Line)
            If Line <> "" AndAlso Left(Line, 1) <> ";" Then
                Dim Sp() As String = Split(Line, ":")
                If Sp.Count = 2 Then
                    Dim Ts As New ArrayList
                    Ts.Add(Trim(Sp(0)))
                    For Each T As String In Split(Sp(1), ",")
                        If Trim(T) <> "" Then Ts.Add(Trim(T))
                    Next
                    Sizes.Add(CType(Ts.ToArray(GetType(String)), String()))
                End If
            End If
        Next
        Return Sizes
    End Function
    Public Function GetOutDiameters() As ArrayList
        Dim ODs As New ArrayList
        For Each Size As String() In ReadPipeSizes()
            ODs.Add(Size(0))
        Next
        Return ODs
    End Function
    ''' <summary>
    ''' Every thickness of the catalogue once, thinnest first.
    ''' </summary>
    Public Function GetPipeThicknesss() As ArrayList
        Dim Ts As New SortedList
        For Each Size As String() In ReadPipeSizes()
            For i As Integer = 1 To Size.Count - 1
                If Not Ts.ContainsKey(Val(Size(i))) Then Ts.Add(Val(Size(i)), Size(i))
            Next
        Next
        Return New ArrayList(Ts.Values)
    End Function
    ''' <summary>
    ''' The thicknesses listed for that OD; an empty list when the OD is not in the catalogue.
    ''' </summary>
    Public Function GetPipeThicknessByOutDiameter(ByVal OD As Double) As ArrayList
        Dim Ts As New ArrayList
        For Each Size As String() In ReadPipeSizes()
            If Math.Abs(Val(Size(0)) - OD) < 0.001 Then
                For i As Integer = 1 To Size.Count - 1
                    Ts.Add(Size(i))
                Next
                Exit For
            End If
        Next
        Return Ts
    End Function
#End Region

    ''' <summary>
    ''' The material of that name, or a new default material (Q235-A) when there is none.
    ''' </summary>
    Public Function NameToMaterial(ByVal Name As String) As xMaterial
        For Each M As xMaterial In Materails
            If M.Name = Name Then Return M
        Next
        Return New xMaterial
    End Function

#Region " Files "
    ''' <summary>
    ''' One String per line, blank lines kept (Setting.sav is read by index). A file that cannot
    ''' be read gives an empty list.
    ''' </summary>
    Public Function ReadFile(ByVal FileName As String) As ArrayList
        Dim Lines As New ArrayList
        Try
            Lines.AddRange(File.ReadAllLines(FileName))
        Catch ex As Exception
        End Try
        Return Lines
    End Function
    ''' <summary>
    ''' Writes each item's text as one line; Nothing gives an empty line.
    ''' </summary>
    Public Sub WriteFile(ByVal Lines As IEnumerable, ByVal FileName As String)
        Try
            Using Sw As New StreamWriter(FileName, False)
                For Each Item As Object In Lines
                    If Item Is Nothing Then
                        Sw.WriteLine("")
                    Else
                        Sw.WriteLine(Item.ToString)
                    End If
                Next
            End Using
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub SaveMaterails(ByVal FileName As String)
        If FileName = "" Then FileName = GetPath() & "\Data\Materials.txt"
        Dim Lines As New ArrayList
        For Each M As xMaterial In Materails
            Lines.Add(M.GetMe)
        Next
        WriteFile(Lines, FileName)
    End Sub
    Public Sub LoadMaterails(ByVal FileName As String)
        If FileName = "" Then FileName = GetPath() & "\Data\Materials.txt"
        Materails = New ArrayList
        For Each Line As String In ReadFile(FileName)
            If Trim(Line) <> "" Then
                Dim M As New xMaterial
                M.SetMe(Line)
                Materails.Add(M)
            End If
        Next
    End Sub

    Public Sub SavePersons(ByVal FileName As String)
        If FileName = "" Then FileName = GetPath() & "\Data\Persons.txt"
        Dim Lines As New ArrayList
        For Each P As xPerson In Persons
            Lines.Add(P.GetMe)
        Next
        WriteFile(Lines, FileName)
    End Sub
    Public Sub LoadPersons(ByVal FileName As String)
        If FileName = "" Then FileName = GetPath() & "\Data\Persons.txt"
        Persons = New ArrayList
        For Each Line As String In ReadFile(FileName)
            If Trim(Line) <> "" Then
                Dim P As New xPerson
                P.SetMe(Line)
                Persons.Add(P)
            End If
        Next
    End Sub
#End Region

    ''' <summary>
    ''' The grid's rows, the new row left out, added to an empty copy of Table, so that the table's
    ''' rules hold as they did for a bound grid: a cell never given a value takes its column's
    ''' default, and a row the table refuses (a repeated unique name) is left out with the table's
    ''' message. A name picked in a drop-down is taken as its enum value.
    ''' </summary>
    Public Function GridToTable(ByVal View As DataGridView, ByVal Table As DataTable) As DataTable
        Dim T As DataTable = Table.Clone()
        For Each Row As DataGridViewRow In View.Rows
            If Not Row.IsNewRow Then
                Dim Values(T.Columns.Count - 1) As Object
                For i As Integer = 0 To Values.Count - 1
                    Values(i) = Row.Cells(i).Value
                    If T.Columns(i).DataType.IsEnum AndAlso TypeOf Values(i) Is String Then Values(i) = [Enum].Parse(T.Columns(i).DataType, Values(i))
                Next
                Try
                    T.Rows.Add(Values)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
        Next
        Return T
    End Function

    ''' <summary>
    ''' Called when a cell's edit ends: a row the user has added takes its column's default from
    ''' Table in each cell that holds no value, as a new row of a bound grid starts. Under Mono the
    ''' value typed reaches a new row only after that event, so the defaults follow it.
    ''' </summary>
    Public Sub SetGridRowDefaults(ByVal View As DataGridView, ByVal RowIndex As Integer, ByVal Table As DataTable)
        View.BeginInvoke(New Action(Sub()
                                        If RowIndex >= View.Rows.Count OrElse View.Rows(RowIndex).IsNewRow Then Return
                                        For Each Cell As DataGridViewCell In View.Rows(RowIndex).Cells
                                            If Cell.Value Is Nothing AndAlso Not IsDBNull(Table.Columns(Cell.ColumnIndex).DefaultValue) Then Cell.Value = Table.Columns(Cell.ColumnIndex).DefaultValue
                                        Next
                                    End Sub))
    End Sub

    ''' <summary>
    ''' No help file ships with the program, so help is the About window.
    ''' </summary>
    Public Sub HelpShow()
        Dim da As New About
        da.ShowDialog()
    End Sub

    ''' <summary>
    ''' Adds the layers the drawings use to DrawBox's document. LType 2 is DASHED, 3 is CENTER.
    ''' </summary>
    Public Function CreateLayers(ByRef DrawBox As vdFramedControl) As ArrayList
        Dim Layers As New ArrayList
        Layers.Add(New xLayer(1, "0", "Black"))
        Layers.Add(New xLayer(2, "CENTER", "Red", 1, 3))
        Layers.Add(New xLayer(3, "CUTTINGTOOLS", "Magenta"))
        Layers.Add(New xLayer(4, "SHAPE", "Blue"))
        Layers.Add(New xLayer(5, "OUT", "Green"))
        Layers.Add(New xLayer(6, "IN", "DarkCyan", 1, 2))
        Layers.Add(New xLayer(7, "HighLight", "Orange", 2))
        Layers.Add(New xLayer(8, "ZSQ", "Gray"))
        Layers.Add(New xLayer(9, "MARKER", "Brown"))
        Layers.Add(New xLayer(10, "KERFLEFT", "DarkViolet", 1, 2))
        Layers.Add(New xLayer(11, "KERFRIGHT", "DarkGreen", 1, 2))
        Layers.Add(New xLayer(12, "KERFOFF", "DimGray", 1, 2))
        For Each L As xLayer In Layers
            L.CreateMe(DrawBox)
        Next
        Return Layers
    End Function
End Module
