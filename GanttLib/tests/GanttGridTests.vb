Imports CustomControls
Imports GanttLib
Imports Xunit

''' <summary>
''' Checks the table style that GanttGrid builds from a GanttData, how its bool cells paint, and how
''' its styles follow rebuilds and item visibility.
''' </summary>
Public Class GanttGridTests

    ' A grid with the shared Gantt table on a form that is shown on the display.
    Private Function ShowGrid(ByVal Gantt As GanttData) As GanttGrid
        Dim Grid As New GanttGrid
        Grid.Dock = DockStyle.Fill
        Grid.GanttData = Gantt
        ' This function never disposes the form; each test disposes it through FindForm in its
        ' Finally block.
        Dim Owner As New Form
        Owner.ClientSize = New Size(700, 400)
        Owner.Controls.Add(Grid)
        Owner.Show()
        ' Pumping messages after Show lets the grid finish its layout and binding before the tests
        ' read bounds or styles.
        Application.DoEvents()
        Return Grid
    End Function

    <Fact>
    Public Sub ShowsTheGanttTableThroughOneTableStyle()
        Dim Gantt As GanttData = NewGantt()
        Dim Grid As GanttGrid = ShowGrid(Gantt)
        Try
            Assert.Same(Gantt.DataTable, Grid.GetTable())
            Assert.Equal(1, Grid.TableStyles.Count)
            Dim Style As DataGridTableStyle = Grid.TableStyles(0)
            ' The table style maps to the table name passed last to GanttData.
            Assert.Equal("Week", Style.MappingName)
            ' Eight styles match the table's eight columns, so style indexes equal column indexes.
            Assert.Equal(8, Style.GridColumnStyles.Count)
            Assert.True(Style.GridColumnStyles(0).ReadOnly)
            Assert.Equal(90, Style.GridColumnStyles(0).Width)
            Assert.Equal("Hour", Style.GridColumnStyles(1).HeaderText)
            ' Item columns: a negative PreferredWidth falls back to ItemWidth, Hidden gives zero.
            Dim Busy As DataGridBoolColumnEx = Assert.IsType(Of DataGridBoolColumnEx)(Style.GridColumnStyles(5))
            Assert.Equal(Color.LightGreen, Busy.BackColor)
            ' Headers join the item name and the field name; column 5 is item B's Busy.
            Assert.Equal("B - Busy", Busy.HeaderText)
            ' Busy was defined with width -1, so it takes the grid's ItemWidth of 50.
            Assert.Equal(50, Busy.Width)
            Assert.False(Busy.ReadOnly)
            Assert.IsType(Of DataGridTextBoxColumnEx)(Style.GridColumnStyles(3))
            Assert.Equal(80, Style.GridColumnStyles(3).Width)
            ' Note1 is hidden, so its width is 0, and Note is also read-only.
            Assert.Equal(0, Style.GridColumnStyles(4).Width)
            Assert.True(Style.GridColumnStyles(4).ReadOnly)
            ' The binding context sees all 12 rows.
            Assert.Equal(12, Grid.BindingContext(Grid.DataSource, Grid.DataMember).Count)

            Dim Tips As New ToolTip
            Grid.SetToolTip(Tips, "Week plan")
            Assert.Equal("Week plan", Tips.GetToolTip(Grid))
        Finally
            Grid.FindForm().Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ShowsEveryRowsBoolValueFromTheFirstPaint()
        Dim Gantt As GanttData = NewGantt()
        ' Rows 0 and 1 are checked, and row 2 keeps its False default.
        Gantt.FieldValue(0, "Busy", 0) = True
        Gantt.FieldValue(0, "Busy", 1) = True
        Dim Grid As GanttGrid = ShowGrid(Gantt)
        Try
            Dim Shot As New Bitmap(Grid.Width, Grid.Height)
            ' The grid is drawn into a bitmap right after it is first shown, so the first paint is
            ' what gets measured.
            Grid.DrawToBitmap(Shot, New Rectangle(Point.Empty, Grid.Size))
            ' The dark pixels of item A's Busy cell in a row: the box, and the tick when checked.
            Dim Dark As Func(Of Integer, Integer) = Function(Row)
                                                        ' Column 2 is item A's Busy.
                                                        Dim Bounds As Rectangle = Grid.GetCellBounds(Row, 2)
                                                        Dim Count As Integer = 0
                                                        For Y As Integer = Bounds.Top To Bounds.Bottom - 1
                                                            For X As Integer = Bounds.Left To Bounds.Right - 1
                                                                ' Pixels with a brightness below 0.3 count as dark.
                                                                If Shot.GetPixel(X, Y).GetBrightness() < 0.3 Then Count += 1
                                                            Next
                                                        Next
                                                        Return Count
                                                    End Function
            ' Equal counts for rows 0 and 1 show that row 0 is painted with its own checked value,
            ' and row 2 has no tick and therefore fewer dark pixels.
            Assert.Equal(Dark(1), Dark(0))
            Assert.True(Dark(2) < Dark(1))
        Finally
            Grid.FindForm().Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub RebuildsItsStylesWhenTheDataIsRebuilt()
        Dim Gantt As New GanttData
        Dim Grid As GanttGrid = ShowGrid(Gantt)
        Try
            Dim Available As Integer = 0
            ' Each of the three setters below rebuilds the data, and the grid raises this event
            ' once per rebuild.
            AddHandler Grid.CustomTableStyleAvailable, Sub(s, e) Available += 1
            Assert.Equal(0, Grid.TableStyles.Count)
            Gantt.FixedFieldDefinitions = New FixedColumnDefinition() {Fixed()(0), Fixed()(1)}
            Gantt.ItemFieldDefinitions = New ItemColumnDefinition() {Items()(0), Items()(1), Items()(2)}
            Gantt.ItemNames = New String() {"A", "B", "C"}
            Assert.Equal(3, Available)
            ' 2 fixed columns + 3 items × 3 fields = 11 styles; column 9 is 2 + 2 × 3 + 1, which
            ' is item C's Task.
            Assert.Equal(11, Grid.TableStyles(0).GridColumnStyles.Count)
            Assert.Equal("C - Task", Grid.TableStyles(0).GridColumnStyles(9).HeaderText)
        Finally
            Grid.FindForm().Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ItemVisibleHidesAndShowsTheVisibleFieldsOfAnItem()
        Dim Grid As GanttGrid = ShowGrid(NewGantt())
        Try
            ' The grid's default property reads and sets ItemVisible.
            Assert.True(Grid(1))
            Grid.ItemVisible(1) = False
            Assert.False(Grid(1))
            ' Hiding item B sets its Task2 column (index 6) to zero width.
            Assert.Equal(0, Grid.TableStyles(0).GridColumnStyles(6).Width)
            Assert.True(Grid(0))
            Grid.ItemWidth = 70
            Grid(1) = True
            Assert.True(Grid(1))
            ' Shown again, Task2 takes the current ItemWidth of 70 rather than Task's
            ' PreferredWidth of 80.
            Assert.Equal(70, Grid.TableStyles(0).GridColumnStyles(6).Width)
            ' The hidden field stays hidden.
            Assert.Equal(0, Grid.TableStyles(0).GridColumnStyles(7).Width)
        Finally
            Grid.FindForm().Dispose()
        End Try
    End Sub
End Class
