Option Explicit On

''' <summary>
''' Plain row and column pair with public fields and no behaviour of its own.
''' </summary>
Public Class DragDropPars
    Public Row As Integer
    Public Col As Integer
End Class

''' <summary>
''' Effect and CellType are fixed by the constructor and read-only afterwards, while Source and
''' Destination can be replaced at any time through their setters.
''' </summary>
Public Class CellDragDropEventArgs
    Inherits EventArgs
    ''' <summary>
    ''' Both cells start as fresh GanttCell instances at row 0, column 0, so Source and Destination
    ''' are Nothing only if a caller assigns Nothing.
    ''' </summary>
    Private privSource As New GanttCell
    Private privDest As New GanttCell
    Private privType As String
    Private privEffect As CellDragDropEffect

    Public ReadOnly Property Effect() As CellDragDropEffect
        Get
            Return privEffect
        End Get
    End Property

    Public ReadOnly Property CellType() As String
        Get
            Return privType
        End Get
    End Property

    Public Sub New(ByVal ef As CellDragDropEffect, ByVal ct As String)
        privEffect = ef
        privType = ct
    End Sub

    Public Property Source() As GanttCell
        Get
            Return privSource
        End Get
        Set(ByVal Value As GanttCell)
            privSource = Value
        End Set
    End Property

    Public Property Destination() As GanttCell
        Get
            Return privDest
        End Get
        Set(ByVal Value As GanttCell)
            privDest = Value
        End Set
    End Property
End Class


''' <summary>
''' Mutable cell position whose Row and Column both default to 0.
''' </summary>
Public Class GanttCell
    Private privRow As Integer
    Private privCol As Integer

    Public Property Row() As Integer
        Get
            Return privRow
        End Get
        Set(ByVal Value As Integer)
            privRow = Value
        End Set
    End Property

    Public Property Column() As Integer
        Get
            Return privCol
        End Get
        Set(ByVal Value As Integer)
            privCol = Value
        End Set
    End Property
End Class
