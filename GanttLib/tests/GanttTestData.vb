Imports GanttLib

' Builds the Gantt table the tests share: a Day and an Hour time column, items A and B, each with
' a Boolean Busy field (green), a Task text and a read-only Note.
Module GanttTestData
    Public ReadOnly FirstDay As New DateTime(2026, 12, 14)

    Public Function Fixed() As FixedColumnDefinitionList
        Dim List As New FixedColumnDefinitionList
        List.Add(New FixedColumnDefinition("Day", GetType(String), False, Nothing, 3, True, FirstDay, Nothing, Nothing, 90))
        List.Add(New FixedColumnDefinition("Hour", GetType(Integer), False, Nothing, 4, True, 9, Nothing, Nothing, -1))
        Return List
    End Function

    Public Function Items() As ItemColumnDefinitionList
        Dim List As New ItemColumnDefinitionList
        Dim Busy As New ItemColumnDefinition("Busy", GetType(Boolean), False, Nothing, False, False, -1, False)
        Busy.Color = Color.LightGreen
        List.Add(Busy)
        List.Add(New ItemColumnDefinition("Task", GetType(String), False, Nothing, True, "", 80, False))
        List.Add(New ItemColumnDefinition("Note", GetType(String), True, Nothing, True, "-", 30, True))
        Return List
    End Function

    Public Function NewGantt() As GanttData
        Return New GanttData(Fixed(), Items(), New String() {"A", "B"}, "Plan", "Week")
    End Function
End Module
