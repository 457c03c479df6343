Imports GanttLib
Imports Xunit

' Drags with the right button as a user does, through xdotool on the test display.
Public Class GanttGridDragTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit creates a new instance for each test, so every test gets its own data, grid and form,
    ''' and Valid and Invalid start as Nothing.
    ''' </summary>
    Private ReadOnly Gantt As GanttData = NewGantt()
    Private ReadOnly Grid As New DropProbe
    Private ReadOnly Owner As New Form
    ''' <summary>
    ''' Valid and Invalid hold the last arguments of CellDragDrop and InvalidCellDragDrop, and Drag
    ''' stops waiting once either is set.
    ''' </summary>
    Private Valid As CellDragDropEventArgs
    Private Invalid As CellDragDropEventArgs

    Public Sub New()
        Grid.Dock = DockStyle.Fill
        Grid.GanttData = Gantt
        Owner.ClientSize = New Size(700, 400)
        Owner.Controls.Add(Grid)
        ' The form is shown, activated and its messages pumped before any test runs, so the grid
        ' is laid out and GetCellBounds gives real positions.
        Owner.Show()
        Owner.Activate()
        Application.DoEvents()
        AddHandler Grid.CellDragDrop, Sub(s, a) Valid = a
        AddHandler Grid.InvalidCellDragDrop, Sub(s, a) Invalid = a
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposing the form after each test removes its window from the display before the next
        ' test starts.
        Owner.Dispose()
    End Sub

    ' Presses the right button on one cell, moves to another and lets go. Returns once an event
    ' came or the drag is over.
    Private Sub Drag(ByVal FromRow As Integer, ByVal FromCol As Integer, ByVal ToRow As Integer, ByVal ToCol As Integer)
        ' Cell bounds are in client coordinates, while xdotool moves the pointer in screen
        ' coordinates.
        Dim A As Rectangle = Grid.RectangleToScreen(Grid.GetCellBounds(FromRow, FromCol))
        Dim B As Rectangle = Grid.RectangleToScreen(Grid.GetCellBounds(ToRow, ToCol))
        ' Two moves inside the target cell, at offsets 3 and then 5, give the grid movement over
        ' it before the release, and the sleeps leave the message loop time between steps.
        Dim Script As String = String.Format("mousemove {0} {1} sleep 0.3 mousedown 3 sleep 0.3 mousemove {2} {3} sleep 0.3 mousemove {4} {5} sleep 0.3 mouseup 3",
                                             A.X + 5, A.Y + 5, B.X + 3, B.Y + 3, B.X + 5, B.Y + 5)
        Dim Tool As Process = Process.Start("xdotool", Script)
        Dim Started As DateTime = DateTime.Now
        ' Pumps messages until an event arrives, or until xdotool has exited and at least one
        ' second has passed since the start, with ten seconds as the upper bound.
        While Valid Is Nothing AndAlso Invalid Is Nothing AndAlso (Not Tool.HasExited OrElse (DateTime.Now - Started).TotalSeconds < 1) _
              AndAlso (DateTime.Now - Started).TotalSeconds < 10
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub DragOntoTheSameFieldOfAnotherItemRaisesCellDragDrop()
        ' Row 0, column 3 is item A's Task and row 5, column 6 is item B's Task: the same field on
        ' another item, so the result is a Copy of type Task.
        Drag(0, 3, 5, 6)
        Assert.Null(Invalid)
        Assert.NotNull(Valid)
        Assert.Equal(CellDragDropEffect.Copy, Valid.Effect)
        Assert.Equal("Task", Valid.CellType)
        Assert.Equal(0, Valid.Source.Row)
        Assert.Equal(3, Valid.Source.Column)
        Assert.Equal(5, Valid.Destination.Row)
        Assert.Equal(6, Valid.Destination.Column)
    End Sub

    <Fact>
    Public Sub DropOntoTheSourceCellIsInvalid()
        Drag(1, 3, 1, 3)
        Assert.Null(Valid)
        Assert.NotNull(Invalid)
        Assert.Equal(CellDragDropEffect.None, Invalid.Effect)
        Assert.Null(Invalid.CellType)
        Assert.Equal(1, Invalid.Source.Row)
        Assert.Equal(3, Invalid.Destination.Column)
    End Sub

    <Fact>
    Public Sub FixedAndReadOnlyCellsStartNoDrag()
        ' Column 1 is the fixed Hour column, so no drag starts there and neither event fires.
        Drag(0, 1, 4, 6)
        Assert.Null(Valid)
        Assert.Null(Invalid)
        ' Note1 is hidden and therefore zero wide; widening it gives the pointer a cell to press
        ' on.
        Grid.TableStyles(0).GridColumnStyles(4).Width = 40
        Drag(0, 4, 4, 7)
        Assert.Null(Valid)
        Assert.Null(Invalid)
    End Sub

    ' A left click makes a bool cell current and the next steps it; leaving the cell keeps it.
    <Fact>
    Public Sub ClickingABoolCellStepsItAndLeavingTheCellKeepsIt()
        ' Each point holds the column in X and the row in Y: two clicks on row 2 of Busy1, then
        ' one click on Task1 in row 5 to leave it.
        For Each Cell As Point In New Point() {New Point(2, 2), New Point(2, 2), New Point(3, 5)}
            Dim Bounds As Rectangle = Grid.RectangleToScreen(Grid.GetCellBounds(Cell.Y, Cell.X))
            Process.Start("xdotool", String.Format("mousemove {0} {1} click 1", Bounds.X + Bounds.Width \ 2, Bounds.Y + Bounds.Height \ 2)).WaitForExit()
            Dim Started As DateTime = DateTime.Now
            While (DateTime.Now - Started).TotalSeconds < 0.5
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            End While
        Next
        ' Row 2 is now True, while row 0's Busy, which was never clicked, keeps its False default.
        Assert.Equal(True, Gantt.FieldValue(0, "Busy", 2))
        Assert.Equal(False, Gantt.FieldValue(0, "Busy", 0))
    End Sub

    <Fact>
    Public Sub ARightClickOnAGridWithNoDataStartsNoDrag()
        Using Empty As New DropProbe
            ' The test passes if a right press on a grid that has no GanttData throws nothing.
            Empty.RightPress()
        End Using
    End Sub

    ' Mono's drag reports no key state and drops nothing after a refused DragOver, so these
    ' branches get their drag events from the test itself.
    <Fact>
    Public Sub AnotherFieldOrShiftRefusesTheDropAndADropOntoAnotherFieldIsInvalid()
        Dim Source As New DragDropPars
        Source.Row = 0
        Source.Col = 3
        ' KeyState 0 over Task2 allows a Copy; KeyState 4 is the Shift bit, and Busy2 (column 5)
        ' and Hour (column 1) are other fields, so each of these three gives None.
        Assert.Equal(DragDropEffects.Copy, Grid.Over(Source, 4, 6, 0))
        Assert.Equal(DragDropEffects.None, Grid.Over(Source, 4, 6, 4))
        Assert.Equal(DragDropEffects.None, Grid.Over(Source, 4, 5, 0))
        Assert.Equal(DragDropEffects.None, Grid.Over(Source, 4, 1, 0))

        ' Dropping a Task source onto Busy2 raises InvalidCellDragDrop and not CellDragDrop.
        Grid.Drop(Source, 4, 5)
        Assert.Null(Valid)
        Assert.NotNull(Invalid)
        Assert.Equal(4, Invalid.Destination.Row)
        Assert.Equal(5, Invalid.Destination.Column)
    End Sub
End Class

''' <summary>
''' A GanttGrid whose protected drag and mouse handlers the tests can call directly.
''' </summary>
Public Class DropProbe
    Inherits GanttGrid

    ''' <summary>
    ''' Builds drag arguments that carry the source in a DataObject, placed 5 pixels inside the cell
    ''' in screen coordinates as real drag events are, with Copy both allowed and proposed.
    ''' </summary>
    Private Function Args(ByVal Source As DragDropPars, ByVal Row As Integer, ByVal Col As Integer, ByVal KeyState As Integer) As DragEventArgs
        Dim Cell As Rectangle = RectangleToScreen(GetCellBounds(Row, Col))
        Return New DragEventArgs(New DataObject(Source), KeyState, Cell.X + 5, Cell.Y + 5, DragDropEffects.Copy, DragDropEffects.Copy)
    End Function

    Public Function Over(ByVal Source As DragDropPars, ByVal Row As Integer, ByVal Col As Integer, ByVal KeyState As Integer) As DragDropEffects
        Dim e As DragEventArgs = Args(Source, Row, Col, KeyState)
        OnDragOver(e)
        ' The caller checks the effect that the grid's DragOver leaves in the arguments.
        Return e.Effect
    End Function

    Public Sub Drop(ByVal Source As DragDropPars, ByVal Row As Integer, ByVal Col As Integer)
        OnDragDrop(Args(Source, Row, Col, 0))
    End Sub

    Public Sub RightPress()
        OnMouseDown(New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
    End Sub
End Class
