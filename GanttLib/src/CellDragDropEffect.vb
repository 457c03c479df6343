Option Explicit On 
''' <summary>
''' The CellDragDropEffect enumeration.
''' </summary>
Public Enum CellDragDropEffect
    Copy
    Move
    None
End Enum
