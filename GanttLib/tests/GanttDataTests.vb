Imports GanttLib
Imports Xunit

''' <summary>
''' Checks how GanttData lays out its DataTable from the definitions, when it raises DataSetReady,
''' and how it maps columns and item numbers to fields.
''' </summary>
Public Class GanttDataTests

    <Fact>
    Public Sub BuildsFixedColumnsThenOneFieldGroupPerItemAndOneRowPerTimeCombination()
        Dim Gantt As GanttData = NewGantt()
        Dim Table As DataTable = Gantt.DataTable
        Dim Names As New List(Of String)
        For Each Col As DataColumn In Table.Columns
            Names.Add(Col.ColumnName)
        Next
        ' Fixed columns come first, then one group per item whose field names carry the item
        ' number counted from 1: two items with three fields give 2 + 2 × 3 = 8 columns.
        Assert.Equal(New String() {"Day", "Hour", "Busy1", "Task1", "Note1", "Busy2", "Task2", "Note2"}, Names.ToArray())
        Assert.False(Table.Columns("Busy2").AllowDBNull)
        Assert.True(Table.Columns("Task1").AllowDBNull)
        Assert.Equal("-", Table.Columns("Note2").DefaultValue)
        ' There is one row for every combination of the time columns' elements: 3 days × 4 hours =
        ' 12.
        Assert.Equal(12, Table.Rows.Count)
        Assert.Equal(FirstDay.ToShortDateString(), Table.Rows(0)("Day"))
        Assert.Equal(9, Table.Rows(0)("Hour"))
        ' The Hour column changes fastest, so row 5 is day index 5 \ 4 = 1 and hour index 5 mod 4
        ' = 1, giving the next day at 9 + 1 = 10.
        Assert.Equal(FirstDay.AddDays(1).ToShortDateString(), Table.Rows(5)("Day"))
        Assert.Equal(10, Table.Rows(5)("Hour"))
        Assert.Equal(False, Table.Rows(11)("Busy2"))
    End Sub

    <Fact>
    Public Sub EachSetterRebuildsTheTableAndRaisesDataSetReady()
        Dim Gantt As New GanttData
        Dim Ready As Integer = 0
        AddHandler Gantt.DataSetReady, Sub(s, e) Ready += 1
        Assert.Null(Gantt.DataTable)

        ' Fixed definitions alone already build a table: one column and Day's three rows, with no
        ' item columns yet.
        Gantt.FixedFieldDefinitions = New FixedColumnDefinition() {Fixed()(0)}
        Assert.Equal(1, Ready)
        Assert.Equal(1, Gantt.DataTable.Columns.Count)
        Assert.Equal(3, Gantt.DataTable.Rows.Count)

        ' The Nothing entry is skipped, so only Task counts as a field.
        Gantt.ItemFieldDefinitions = New ItemColumnDefinition() {Items()(1), Nothing}
        Assert.Equal(2, Ready)
        Assert.Equal(1, Gantt.NumberOfFieldsForItem)

        Gantt.ItemNames = New String() {"A", "B", "C"}
        Assert.Equal(3, Ready)
        ' The one fixed column is followed by Task1 to Task3, one for each of the three names.
        Assert.Equal(4, Gantt.DataTable.Columns.Count)
        Assert.Equal("Task3", Gantt.DataTable.Columns(3).ColumnName)

        ' A Nothing array leaves the definitions and the table as they are.
        Gantt.FixedFieldDefinitions = Nothing
        Assert.Equal(3, Ready)
    End Sub

    <Fact>
    Public Sub RowsComeOnlyFromTimeColumnsAndTheEvaluateFunctionSeesEarlierColumns()
        Dim List As FixedColumnDefinitionList = Fixed()
        Dim Seen As New List(Of String)
        ' The function is called for each Hour element while a row is built; it receives the
        ' element index i and the row, whose Day is already filled, and its result is stored in
        ' Hour.
        List(1).EvaluateFunction = Function(Initial, InitObject, Owner, i, Row)
                                       Seen.Add(CStr(Row("Day")) & "/" & i)
                                       Return 100 + i
                                   End Function
        Dim Gantt As New GanttData(List, Items(), New String() {"A"}, "Plan", "Week")
        ' There are 12 calls, 4 hour elements for each of 3 days, and the last call sees the third
        ' day with i = 3.
        Assert.Equal(12, Seen.Count)
        Assert.Equal(FirstDay.AddDays(2).ToShortDateString() & "/3", Seen(11))
        ' Row 3 is day 0 at hour index 3, so it holds 100 + 3.
        Assert.Equal(103, Gantt.DataTable.Rows(3)("Hour"))

        ' A fixed column that is not a time column ends every branch before a row is added.
        List(1).IsTimeColumn = False
        Gantt = New GanttData(List, Items(), New String() {"A"}, "Plan", "Week")
        Assert.Equal(0, Gantt.DataTable.Rows.Count)
    End Sub

    <Fact>
    Public Sub FieldValuesAreReadAndChangedByRowNumberAndByRow()
        Dim Gantt As GanttData = NewGantt()
        ' Item numbers start at 0 while column suffixes start at 1, so item 1's Task is the column
        ' Task2; row 2 is the first day at hour 9 + 2 = 11.
        Gantt.FieldValue(1, "Task", 2) = "Paint"
        Assert.True(Gantt.ModifiedFlag)
        Assert.Equal("Paint", Gantt.DataTable.Rows(2)("Task2"))
        Dim Row As DataRow = Gantt.DataTable.Rows(2)
        Assert.Equal("Paint", Gantt.FieldValue(1, "Task", Row))
        Assert.Equal(FirstDay.ToShortDateString(), Gantt.FixedFieldValue("Day", 2))
        Assert.Equal(11, Gantt.FixedFieldValue("Hour", Row))

        ' Clearing the flag accepts the changes.
        Gantt.ModifiedFlag = False
        ' Accepting the changes makes the row Unchanged and keeps the written value.
        Assert.Equal(DataRowState.Unchanged, Row.RowState)
        Assert.Equal("Paint", Row("Task2"))

        ' Writing back an equal value leaves the flag alone; a different one sets it.
        Gantt.FieldValue(1, "Task", Row) = "Paint"
        ' Row 2's Hour already holds 11, so this write also counts as equal.
        Gantt.FixedFieldValue("Hour", 2) = 11
        Assert.False(Gantt.ModifiedFlag)
        Gantt.FixedFieldValue("Hour", Row) = 15
        Assert.True(Gantt.ModifiedFlag)
        Assert.Equal(DataRowState.Modified, Row.RowState)
    End Sub

    <Fact>
    Public Sub ColumnsMapToItemFieldsAndNames()
        ' With two fixed columns and three fields per item, column 6 is the second field of the
        ' second group, which is item 1's Task; fixed columns give Nothing and -1.
        Dim Gantt As GanttData = NewGantt()
        Assert.Null(Gantt.GetItemType(1))
        Assert.Equal(-1, Gantt.GetItemNumber(1))
        Assert.Equal("Task", Gantt.GetItemType(6))
        Assert.Equal(1, Gantt.GetItemNumber(6))
        Assert.Equal("Busy", Gantt.GetItemType(2))
        Assert.Equal(0, Gantt.GetItemNumber(4))
        Assert.Equal("Note2", Gantt.FieldName(1, 2))
        ' Item 2 and field 3 both lie past the ends (two items, three fields), and each gives
        ' Nothing.
        Assert.Null(Gantt.FieldName(2, 0))
        Assert.Null(Gantt.FieldName(0, 3))
        Assert.Equal("B", Gantt(1))
        Assert.Null(Gantt.ItemName(-1))
        ' The name is built from any field text, even one that no definition uses.
        Assert.Equal("Start1", Gantt.GetItemColumnName("Start", 0))
    End Sub

    <Fact>
    Public Sub CheckForGanttInitNeedsNamesItemFieldsAndFixedFields()
        ' A complete GanttData passes; an empty one fails, and so does one with names and item
        ' fields but no fixed fields.
        Assert.True(NewGantt().CheckForGanttInit())
        Dim Gantt As New GanttData
        Assert.False(Gantt.CheckForGanttInit())
        Gantt.ItemNames = New String() {"A"}
        Gantt.ItemFieldDefinitions = New ItemColumnDefinition() {Items()(0)}
        Assert.False(Gantt.CheckForGanttInit())
        Gantt.FixedFieldDefinitions = New FixedColumnDefinition() {Fixed()(0)}
        Assert.True(Gantt.CheckForGanttInit())
    End Sub
End Class
