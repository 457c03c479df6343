' Stand-in for the outside CustomControls library: a DataGrid that reports the cell under the
' mouse and selects single cells, and column styles painted on a chosen colour.
Namespace CustomControls

    Public Enum GridSelection
        Normal
        SingleCell
    End Enum

    Public Class DataGridEx
        Inherits System.Windows.Forms.DataGrid

        Private privSelectionMode As GridSelection = GridSelection.Normal
        Private privMouseOver As Boolean
        Private privMouse As Point

        Public Property SelectionMode() As GridSelection
            Get
                Return privSelectionMode
            End Get
            Set(ByVal Value As GridSelection)
                privSelectionMode = Value
            End Set
        End Property

        ' While enabled, the grid keeps the last mouse or drag position over it for HitCellTest.
        Public Property MouseOverNotificationEnabled() As Boolean
            Get
                Return privMouseOver
            End Get
            Set(ByVal Value As Boolean)
                privMouseOver = Value
            End Set
        End Property

        ' The cell under the mouse pointer, or -1 and -1 off the cells.
        Public Sub HitCellTest(ByRef Row As Integer, ByRef Col As Integer)
            Dim P As Point = If(privMouseOver, privMouse, PointToClient(Control.MousePosition))
            Dim Hit As HitTestInfo = HitTest(P)
            If Hit.Type = HitTestType.Cell Then
                Row = Hit.Row
                Col = Hit.Column
            Else
                Row = -1
                Col = -1
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            privMouse = New Point(e.X, e.Y)
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            privMouse = New Point(e.X, e.Y)
            MyBase.OnMouseDown(e)
            Dim Hit As HitTestInfo = HitTest(e.X, e.Y)
            If privSelectionMode = GridSelection.SingleCell AndAlso Hit.Type = HitTestType.Cell Then
                ' Only the clicked cell is selected: no row stays selected.
                If CurrentRowIndex >= 0 Then UnSelect(CurrentRowIndex)
                CurrentCell = New DataGridCell(Hit.Row, Hit.Column)
            End If
        End Sub

        Protected Overrides Sub OnDragOver(ByVal e As DragEventArgs)
            privMouse = PointToClient(New Point(e.X, e.Y))
            MyBase.OnDragOver(e)
        End Sub

        Protected Overrides Sub OnDragEnter(ByVal e As DragEventArgs)
            privMouse = PointToClient(New Point(e.X, e.Y))
            MyBase.OnDragEnter(e)
        End Sub

        Protected Overrides Sub OnDragDrop(ByVal e As DragEventArgs)
            privMouse = PointToClient(New Point(e.X, e.Y))
            MyBase.OnDragDrop(e)
        End Sub
    End Class

    Public Class DataGridBoolColumnEx
        Inherits System.Windows.Forms.DataGridBoolColumn

        Private privColor As Color
        Private privEdited As Boolean

        Public Sub New(ByVal BackColor As Color)
            privColor = BackColor
        End Sub

        Public ReadOnly Property BackColor() As Color
            Get
                Return privColor
            End Get
        End Property

        Protected Overloads Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle, ByVal [readOnly] As Boolean, ByVal displayText As String, ByVal cellIsVisible As Boolean)
            privEdited = True
            MyBase.Edit(source, rowNum, bounds, [readOnly], displayText, cellIsVisible)
        End Sub

        Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)
            ' Mono's bool column paints row 0 as the row being edited until an edit of it ends:
            ' ending that edit before any has begun shows row 0's own value.
            If Not privEdited Then
                privEdited = True
                Abort(0)
            End If
            Using Back As New SolidBrush(privColor)
                MyBase.Paint(g, bounds, source, rowNum, Back, foreBrush, alignToRight)
            End Using
        End Sub
    End Class

    Public Class DataGridTextBoxColumnEx
        Inherits System.Windows.Forms.DataGridTextBoxColumn
    End Class
End Namespace
