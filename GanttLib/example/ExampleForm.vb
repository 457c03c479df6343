Imports GanttLib

' A caller's part: a week planner of three people, a day and an hour column, and a Busy flag and
' a Task text for each person. A right-button drag copies a cell to another cell of the same field.
Public Class ExampleForm
    Inherits Form

    Private WithEvents Grid As New GanttGrid
    Private Gantt As GanttData

    Public Sub New()
        Dim Fixed As New FixedColumnDefinitionList
        Fixed.Add(New FixedColumnDefinition("Day", GetType(String), False, Nothing, 3, True, New DateTime(2026, 12, 14), Nothing, Nothing, 90))
        Fixed.Add(New FixedColumnDefinition("Hour", GetType(Integer), False, Nothing, 4, True, 9, Nothing, Nothing, 40))
        Dim Items As New ItemColumnDefinitionList
        Dim Busy As New ItemColumnDefinition("Busy", GetType(Boolean), False, Nothing, False, False, -1, False)
        Busy.Color = Color.LightGreen
        Items.Add(Busy)
        Items.Add(New ItemColumnDefinition("Task", GetType(String), False, Nothing, True, "", 80, False))
        Gantt = New GanttData(Fixed, Items, New String() {"Alice", "Bob", "Carol"}, "Plan", "Week")
        Gantt.FieldValue(0, "Task", 0) = "Review"
        Gantt.FieldValue(0, "Busy", 0) = True

        Text = "GanttLib example: right-drag a cell onto another cell of the same field"
        ClientSize = New Size(900, 380)
        Grid.Dock = DockStyle.Fill
        Grid.GanttData = Gantt
        Controls.Add(Grid)
    End Sub

    Private Sub Grid_CellDragDrop(ByVal Source As Object, ByVal Args As CellDragDropEventArgs) Handles Grid.CellDragDrop
        Dim Value As Object = Gantt.FieldValue(Gantt.GetItemNumber(Args.Source.Column), Args.CellType, Args.Source.Row)
        Gantt.FieldValue(Gantt.GetItemNumber(Args.Destination.Column), Args.CellType, Args.Destination.Row) = Value
    End Sub
End Class
