' Shows a GanttData table in a DataGridEx, with one column style per fixed field and then one per
' item field for each item, and turns right-button drags between cells into events. Setting the
' GanttData property subscribes to its DataSetReady event, so the styles are rebuilt every time
' the data set is rebuilt. Column positions follow the layout GanttData uses for its table: all
' fixed fields first, then NumberOfFieldsForItem columns per item. ItemVisible and the drag
' handlers rely on that order. A right mouse-down records the source cell and starts a copy drag,
' DragOver filters targets, and DragDrop raises CellDragDrop or InvalidCellDragDrop.
Option Strict On
Option Explicit On
Imports System.ComponentModel
Imports CustomControls
Imports System.Drawing
Imports System.Windows.Forms

Public Class GanttGrid
    Inherits DataGridEx

    ''' <summary>
    ''' Raised for a drop on a different cell of the same item field; InvalidCellDragDrop gets the
    ''' same source and destination for every other drop that lands on a cell.
    ''' </summary>
    Public Event CellDragDrop As CDragDrop
    Public Event InvalidCellDragDrop As CDragDrop
    Public Event CustomTableStyleAvailable As EventHandler

#Region " Initialization "
    Private privGantt As GanttData
    ''' <summary>
    ''' Width given to item columns whose PreferredWidth is negative, and to every non-hidden field
    ''' when ItemVisible shows an item.
    ''' </summary>
    Private DefaultWidth As Integer = 50
    ''' <summary>
    ''' Source cell of the current drag; this object is the drag data itself, and DragDrop later
    ''' restores CurrentCell from it.
    ''' </summary>
    Private DragPar As New DragDropPars

    Public Sub New()
        MyBase.New()
        Me.AllowDrop = True
        Me.MouseOverNotificationEnabled = True
        Me.SelectionMode = GridSelection.SingleCell
    End Sub
    ''' <summary>
    ''' Assigning the field directly does not subscribe to DataSetReady or build table styles; only
    ''' the GanttData property setter does that.
    ''' </summary>
    Public Sub New(ByVal GanttDefinition As GanttData)
        Me.New()
        privGantt = GanttDefinition
    End Sub
#End Region

    '***********************************
    '* Property Definitions
    '
    '
    Public Property GanttData() As GanttData
        Get
            Return privGantt
        End Get
        Set(ByVal Value As GanttData)
            ' The handler is detached from the previous object so that its later rebuilds no
            ' longer rebuild this grid's styles.
            If privGantt IsNot Nothing Then RemoveHandler privGantt.DataSetReady, AddressOf MakeTableStyles
            privGantt = Value
            If Value Is Nothing Then Exit Property
            AddHandler privGantt.DataSetReady, AddressOf MakeTableStyles

            ' Styles are built at once only when item names and both field lists are present;
            ' otherwise the grid waits for the next DataSetReady.
            If privGantt.CheckForGanttInit = True Then
                AddCustomDataTableStyle()
            End If

        End Set
    End Property
    Public Property ItemWidth() As Integer
        Get
            Return DefaultWidth
        End Get
        Set(ByVal Value As Integer)
            DefaultWidth = Value
        End Set
    End Property


    Public Function GetTable() As DataTable
        Return privGantt.DataTable
    End Function
    '**************************************
    '* Create custom data table with the correct column style collection
    '**************************************
    Private Sub AddCustomDataTableStyle()

        Dim tStyle As DataGridTableStyle
        Dim tDataView As DataView
        Dim tBoolColumn As DataGridBoolColumnEx
        Dim tTextColumn As DataGridTextBoxColumnEx
        Dim i, j As Integer

        ' A GanttData made by its parameterless constructor has no data set until definitions are
        ' assigned, so the existing styles are left untouched here.
        If privGantt Is Nothing Then Exit Sub
        If privGantt.DataSet Is Nothing Then Exit Sub
        If privGantt.DataTable Is Nothing Then Exit Sub

        'Clear previous data grid table styles
        Me.TableStyles.Clear()

        tStyle = New DataGridTableStyle
        ' The DataGrid applies a table style only when MappingName equals the bound table's name.
        tStyle.MappingName = privGantt.DataSet.Tables(0).TableName
        tStyle.AlternatingBackColor = Color.LightGray

        'Defining default fixed columns
        For i = 0 To privGantt.NumberOfFixedFields - 1
            ' Each access to FixedFieldDefinitions builds a fresh array from the definition list,
            ' so this loop copies the list several times per column.
            If privGantt.FixedFieldDefinitions(i).Type Is GetType(Boolean) Then
                tBoolColumn = New DataGridBoolColumnEx(privGantt.FixedFieldDefinitions(i).Color)
                tBoolColumn.MappingName = privGantt.FixedFieldDefinitions(i).ColumnName
                tBoolColumn.HeaderText = privGantt.FixedFieldDefinitions(i).HeaderText
                tBoolColumn.ReadOnly = True
                ' A non-negative PreferredWidth on the next line overrides the hidden width of 0
                ' for fixed columns. A negative one leaves the column style's own width unless the
                ' field is hidden.
                If privGantt.FixedFieldDefinitions(i).Hidden = True Then tBoolColumn.Width = 0
                If privGantt.FixedFieldDefinitions(i).PreferredWidth >= 0 Then tBoolColumn.Width = privGantt.FixedFieldDefinitions(i).PreferredWidth
                tStyle.GridColumnStyles.Add(tBoolColumn)
            Else
                tTextColumn = New DataGridTextBoxColumnEx
                tTextColumn.MappingName = privGantt.FixedFieldDefinitions(i).ColumnName
                tTextColumn.HeaderText = privGantt.FixedFieldDefinitions(i).HeaderText
                tTextColumn.ReadOnly = True
                If privGantt.FixedFieldDefinitions(i).Hidden = True Then tTextColumn.Width = 0
                If privGantt.FixedFieldDefinitions(i).PreferredWidth >= 0 Then tTextColumn.Width = privGantt.FixedFieldDefinitions(i).PreferredWidth
                tStyle.GridColumnStyles.Add(tTextColumn)
            End If

        Next

        'define per item column fields
        For j = 1 To privGantt.NumberOfItems
            For i = 0 To privGantt.NumberOfFieldsForItem - 1
                If privGantt.ItemFieldDefinitions(i).Type Is GetType(Boolean) Then
                    tBoolColumn = New DataGridBoolColumnEx(privGantt.ItemFieldDefinitions(i).Color)
                    tBoolColumn.MappingName = privGantt.FieldName(j - 1, i)
                    tBoolColumn.HeaderText = privGantt.ItemFieldDefinitions(i).HeaderText(privGantt.ItemName(j - 1) & " - " & privGantt.ItemFieldDefinitions(i).ColumnName)
                    tBoolColumn.ReadOnly = privGantt.ItemFieldDefinitions(i).ReadOnly
                    ' Width priority for item columns: hidden gives 0, else a non-negative
                    ' PreferredWidth, else DefaultWidth.
                    If privGantt.ItemFieldDefinitions(i).Hidden = True Then
                        tBoolColumn.Width = 0
                    Else
                        If privGantt.ItemFieldDefinitions(i).PreferredWidth >= 0 Then
                            tBoolColumn.Width = privGantt.ItemFieldDefinitions(i).PreferredWidth
                        Else
                            tBoolColumn.Width = DefaultWidth
                        End If
                    End If
                    tStyle.GridColumnStyles.Add(tBoolColumn)
                Else
                    tTextColumn = New DataGridTextBoxColumnEx
                    tTextColumn.MappingName = privGantt.FieldName(j - 1, i)
                    tTextColumn.HeaderText = privGantt.ItemFieldDefinitions(i).HeaderText(privGantt.ItemName(j - 1) & " - " & privGantt.ItemFieldDefinitions(i).ColumnName)
                    tTextColumn.ReadOnly = privGantt.ItemFieldDefinitions(i).ReadOnly
                    If privGantt.ItemFieldDefinitions(i).Hidden = True Then
                        tTextColumn.Width = 0
                    Else
                        If privGantt.ItemFieldDefinitions(i).PreferredWidth >= 0 Then
                            tTextColumn.Width = privGantt.ItemFieldDefinitions(i).PreferredWidth
                        Else
                            tTextColumn.Width = DefaultWidth
                        End If
                    End If
                    tStyle.GridColumnStyles.Add(tTextColumn)
                End If
            Next i
        Next j

        ' The style must be in TableStyles before SetDataBinding so that the grid uses it for the
        ' bound view.
        Me.TableStyles.Add(tStyle)

        'attach data source

        tDataView = New DataView(privGantt.DataTable)
        ' The view forbids adding and deleting rows, so the grid keeps exactly the rows InitRows
        ' generated.
        tDataView.AllowDelete = False
        tDataView.AllowNew = False

        Me.SetDataBinding(tDataView, Nothing)

        ' Raised after every rebuild, including each one triggered by DataSetReady, so listeners
        ' can adjust the fresh column styles.
        RaiseEvent CustomTableStyleAvailable(Me, New EventArgs)


    End Sub


    <BrowsableAttribute(False)> _
    Default Public Property ItemVisible(ByVal ItemNumber As Integer) As Boolean

        Get
            Dim j As Integer

            ' An item counts as visible if any of its non-hidden fields has a non-zero width. The
            ' style index is fixed + fieldsPerItem * item + field; with 2 fixed fields and 3 per
            ' item, item 1 field 0 is column 5.
            If privGantt Is Nothing Then Return True
            For j = 0 To privGantt.NumberOfFieldsForItem - 1
                If Not privGantt.ItemFieldDefinitions(j).Hidden _
                   AndAlso _
                   Not Me.TableStyles(0).GridColumnStyles(privGantt.NumberOfFixedFields + _
                        privGantt.NumberOfFieldsForItem * ItemNumber + _
                        j).Width = 0 Then _
                        Return True
            Next j
            Return False
        End Get
        Set(ByVal Value As Boolean)
            Dim width As Integer


            Dim j As Integer

            ' Showing an item restores DefaultWidth, not each field's PreferredWidth, while fields
            ' marked Hidden stay at width 0 either way.
            If Value Then
                width = DefaultWidth
            Else
                width = 0
            End If

            If privGantt Is Nothing Then Exit Property
            For j = 0 To privGantt.NumberOfFieldsForItem - 1
                If Not privGantt.ItemFieldDefinitions(j).Hidden Then
                    Me.TableStyles(0).GridColumnStyles(privGantt.NumberOfFixedFields + _
                        privGantt.NumberOfFieldsForItem * ItemNumber + _
                        j).Width = width
                Else
                    Me.TableStyles(0).GridColumnStyles(privGantt.NumberOfFixedFields + _
                        privGantt.NumberOfFieldsForItem * ItemNumber + _
                        j).Width = 0
                End If

            Next j
        End Set

    End Property
    Public Sub SetToolTip(ByVal objToolTip As ToolTip, ByVal Description As String)
        objToolTip.SetToolTip(Me, Description)
    End Sub

    Private Sub GanttGrid_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        ' Only the right button starts a drag, so left clicks keep the normal cell selection.
        If (e.Button And MouseButtons.Right) <> MouseButtons.Right Then Exit Sub
        If privGantt Is Nothing Then Exit Sub


        Dim Row, Col As Integer
        HitCellTest(Row, Col)
        DragPar.Row = Row
        DragPar.Col = Col

        ' Drags start only from item columns whose field is not ReadOnly. With 2 fixed fields and
        ' 3 per item, column 7 gives field (7 - 2) Mod 3 = 2.
        If DragPar.Col < privGantt.NumberOfFixedFields Then Exit Sub
        If privGantt.ItemFieldDefinitions((Col - privGantt.NumberOfFixedFields) Mod privGantt.NumberOfFieldsForItem).ReadOnly Then Exit Sub
        Me.CurrentCell = New DataGridCell(Row, Col)
        ' DragOver and DragDrop retrieve this object from the drag data by its type.
        Me.DoDragDrop(DragPar, DragDropEffects.Copy)

    End Sub

    Public Delegate Sub CDragDrop(ByVal Source As Object, ByVal Args As CellDragDropEventArgs)


    Private Sub MakeTableStyles(ByVal sender As Object, ByVal e As EventArgs)
        Me.AddCustomDataTableStyle()
    End Sub

    Private Sub GanttGrid_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragEnter, MyBase.DragOver
        If sender IsNot Me Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        Dim col As Integer
        Dim row As Integer
        Dim DragPar As DragDropPars
        HitCellTest(row, col)
        DragPar = CType(e.Data.GetData(GetType(DragDropPars)), DragDropPars)
        If DragPar Is Nothing Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        ' The target must belong to the same item field as the source, possibly in another item;
        ' for example "Start1" onto "Start3" is accepted.
        If privGantt.GetItemType(col) <> privGantt.GetItemType(DragPar.Col) Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If


        Dim KeyState As Integer = e.KeyState
        ' Bit 4 of KeyState is the Shift key, so holding Shift refuses the drop.
        KeyState = KeyState And 4
        If Not e.Data.GetData(GetType(DragDropPars)) Is Nothing Then
            If KeyState <> 0 Then
                e.Effect = DragDropEffects.None
            Else
                e.Effect = DragDropEffects.Copy
            End If
        Else
            e.Effect = DragDropEffects.None
        End If


    End Sub
    Private Sub GanttGrid_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragDrop

        Dim row, col As Integer

        HitCellTest(row, col)
        ' Drops outside any cell, reported as negative indexes, raise no event at all.
        If row < 0 Or col < 0 Then Exit Sub
        Dim DragPar As DragDropPars = CType(e.Data.GetData(GetType(DragDropPars)), DragDropPars)
        Dim tArg As CellDragDropEventArgs
        Dim ddType As CellDragDropEffect
        Dim tInvalidArg As CellDragDropEventArgs

        'the drop is valid only if the subtypes match and the item was dragged at least by a column or by a row
        If privGantt.GetItemType(col) = privGantt.GetItemType(DragPar.Col) And (col <> DragPar.Col Or row <> DragPar.Row) Then

            'there are two possibilities, either the dragged cell is 'mirrored', or the cells are just switched

            'Determine drag-drop type
            If (e.Effect And DragDropEffects.Move) = DragDropEffects.Move Then
                ' The drag started in MouseDown offers only Copy, so Move is reported only if the
                ' effect includes it.
                ddType = CellDragDropEffect.Move
            Else
                ddType = CellDragDropEffect.Copy
            End If

            ' The grid changes no cell values itself; CellDragDrop handlers receive the field's
            ' column name and both cells and perform the change.
            tArg = New CellDragDropEventArgs(ddType, privGantt.GetItemType(col))
            tArg.Source.Row = DragPar.Row
            tArg.Source.Column = DragPar.Col
            tArg.Destination.Row = row
            tArg.Destination.Column = col

            RaiseEvent CellDragDrop(Me, tArg)
            ' Me.DragPar is the field set in MouseDown, not the local variable of the same name,
            ' so focus returns to the source cell.
            Me.CurrentCell = New DataGridCell(Me.DragPar.Row, Me.DragPar.Col)
        Else
            ' Drops on the source cell itself or on a different field type end here, with effect
            ' None and no item type.
            tInvalidArg = New CellDragDropEventArgs(CellDragDropEffect.None, Nothing)
            tInvalidArg.Source.Row = DragPar.Row
            tInvalidArg.Source.Column = DragPar.Col
            tInvalidArg.Destination.Row = row
            tInvalidArg.Destination.Column = col

            RaiseEvent InvalidCellDragDrop(Me, tInvalidArg)
        End If


    End Sub

End Class
