Option Explicit On
Option Strict On
Imports System
Imports System.Data
Imports ObjectDumper

''' <summary>
''' Holds one table whose columns are the fixed columns followed by one group of item fields per
''' item name. Any change to the definitions or the names rebuilds the whole data set.
''' </summary>
<Serializable()> Public Class GanttData
    Inherits System.ComponentModel.Component

    'REQUIRED PARAMETERS
    Private privDataSetName As String
    Private privTableName As String
    Private privFixedFields As FixedColumnDefinitionList
    Private privItemFields As ItemColumnDefinitionList
    Private privItemNames() As String
    Private privModifiedFlag As Boolean
    Public Event DataSetReady As EventHandler

    'INTERNAL VARIBALES
    Private WithEvents tGanttTable As DataTable
    ''' <summary>
    ''' This is replaced, not cleared, on every rebuild, so a caller that kept the old DataSet or
    ''' DataTable reference keeps the discarded data.
    ''' </summary>
    Private WithEvents myDataSet As DataSet

    'DEBUGGING CODE
    Dim dumper1 As New ObjectDumper.FileDumper("c:\log1.txt")
    Dim dumper2 As New ObjectDumper.FileDumper("c:\log2.txt")

#Region " Initialization "

    'CONSTRUCTORS
    Public Sub New(ByVal FixedFields As FixedColumnDefinitionList, _
                    ByVal ItemFields As ItemColumnDefinitionList, _
                    ByVal ItemNames() As String, _
                    ByVal DataSetName As String, ByVal TableName As String)

        privDataSetName = DataSetName
        privTableName = TableName
        privFixedFields = FixedFields
        privItemFields = ItemFields
        privItemNames = ItemNames
        privModifiedFlag = False
        MakeDataSet()

    End Sub
    ''' <summary>
    ''' The data set and the item names stay Nothing until one of the definition or name setters
    ''' calls MakeDataSet.
    ''' </summary>
    Public Sub New()
        privDataSetName = "GanttDataSet"
        privTableName = "GanttTable"
        privFixedFields = New FixedColumnDefinitionList
        privItemFields = New ItemColumnDefinitionList
    End Sub

#End Region

#Region " Defining Parameters "

    'FIELD DEFINITIONS PROPERTIES
    Public Property FixedFieldDefinitions() As FixedColumnDefinition()
        Get
            Dim i As Integer
            ' Each call returns a new array, so putting other elements into it changes nothing
            ' until the array is assigned back through the setter.
            Dim Ret(-1) As FixedColumnDefinition
            If privFixedFields.Count = 0 Then Return Ret
            ReDim Ret(privFixedFields.Count - 1)
            For i = 0 To privFixedFields.Count - 1
                Ret(i) = privFixedFields.Item(i)
            Next i
            Return Ret
        End Get
        Set(ByVal Fields() As FixedColumnDefinition)
            ' A Nothing array leaves the definitions and the table untouched. Nothing entries
            ' inside the array are dropped.
            If Fields Is Nothing Then Exit Property
            Dim ie As System.Collections.IEnumerator = Fields.GetEnumerator()
            Dim i As Integer
            privFixedFields.Clear()
            For i = 0 To Fields.GetLength(0) - 1
                ie.MoveNext()
                If Not ie.Current Is Nothing Then
                    privFixedFields.Add(CType(ie.Current, FixedColumnDefinition))
                End If
            Next i
            MakeDataSet()
        End Set
    End Property
    Public Property ItemFieldDefinitions() As ItemColumnDefinition()
        Get
            Dim i As Integer
            Dim Ret(-1) As ItemColumnDefinition
            If privItemFields.Count = 0 Then Return Ret
            ReDim Ret(privItemFields.Count - 1)
            For i = 0 To privItemFields.Count - 1
                Ret(i) = privItemFields.Item(i)
            Next i
            Return Ret
        End Get
        Set(ByVal Fields() As ItemColumnDefinition)
            If Fields Is Nothing Then Exit Property
            Dim ie As System.Collections.IEnumerator = Fields.GetEnumerator()
            Dim i As Integer
            privItemFields.Clear()
            For i = 0 To Fields.GetLength(0) - 1
                ie.MoveNext()
                If Not ie.Current Is Nothing Then
                    privItemFields.Add(CType(ie.Current, ItemColumnDefinition))
                End If
            Next i
            MakeDataSet()
        End Set
    End Property

    Public Property ItemNames() As String()
        Get
            Return privItemNames
        End Get

        Set(ByVal Value() As String)
            ' Each of the three setters rebuilds separately, so setting all three rebuilds the
            ' table and raises DataSetReady three times. Row data is lost each time.
            privItemNames = Value
            MakeDataSet()
        End Set
    End Property

    Public Function CheckForGanttInit() As Boolean
        'there are no default values in these properties, so there's no need to assign a value to them.  However we need to know if they have
        'been assigned a value

        Try

            If privItemNames Is Nothing Or _
                   privItemFields.Count = 0 Or _
                   privFixedFields.Count = 0 Then
                Return False
            End If
            'there's a bug that creates a redim of Length 1 filled with a null if evaluated
            If privItemNames.GetLength(0) = 1 And _
                   privItemNames(0) Is Nothing _
                   Or privItemFields.GetLength(0) = 1 And _
                   privItemFields(0) Is Nothing Or _
                   privFixedFields.GetLength(0) = 1 And _
                   privFixedFields(0) Is Nothing Then
                Return False
            End If


            'If we got this far, then we have enough data to assign PAR values to the Gantt data set
            Return True


        Catch e As Exception
            ' Any exception here counts as not initialized rather than propagating.
            Return False
        End Try


    End Function
#End Region

#Region " Creating the DataSet and its sub-properties "

    ''' <summary>
    ''' Column layout is the fixed columns first, then the item groups in item order, each group in
    ''' field definition order. With 2 fixed columns and 3 fields per item, item 1 field 2 sits at 2
    ''' + 1*3 + 2 = 7. EvaluateColumnIndex, GetItemType, GetItemNumber and the grid's column styles
    ''' all depend on this order.
    ''' </summary>
    Private Sub MakeDataSet()

        Dim tCol As DataColumn
        Dim I, J As Integer


        ' Nothing names become an empty array, so the table gets only fixed columns.
        If privItemNames Is Nothing Then ReDim privItemNames(-1)

        'Redefining the Gantt data set
        myDataSet = New DataSet(privDataSetName)

        tGanttTable = New DataTable(privTableName)
        tGanttTable.DefaultView.AllowNew = False
        tGanttTable.DefaultView.AllowDelete = False

        'Redefining the fixed columns
        For I = 0 To privFixedFields.GetLength(0) - 1

            'create a new fixed column
            tCol = New DataColumn(privFixedFields(I).ColumnName, privFixedFields(I).Type)
            tCol.AllowDBNull = False

            'Add column to table
            tGanttTable.Columns.Add(tCol)

        Next

        'Redefining the item fields
        For J = 1 To privItemNames.GetLength(0)
            For I = 0 To privItemFields.GetLength(0) - 1

                'create a new field
                tCol = New DataColumn(privItemFields(I).ColumnName & CStr(J), privItemFields(I).Type)
                tCol.AllowDBNull = privItemFields(I).AllowDbNull
                tCol.DefaultValue = privItemFields(I).DefaultValue

                'Add column to table
                tGanttTable.Columns.Add(tCol)

            Next I
        Next J
        myDataSet.Tables.Add(tGanttTable)

        'Redefining the initialized rows
        Dim ColumnValues(privFixedFields.GetLength(0) - 1) As Object
        ' Rows are filled before the flag is cleared and DataSetReady is raised, so handlers see a
        ' populated table.
        InitRows(ColumnValues, 0, Nothing)

        ' The new rows are left in the Added state, because only the ModifiedFlag setter calls
        ' AcceptChanges.
        privModifiedFlag = False


        RaiseEvent DataSetReady(Me, New System.EventArgs)

    End Sub

    Public Function GetItemColumnName(ByVal ItemName As String, ByVal ItemFieldNumber As Integer) As String
        ' + binds tighter than &, so the number is added before the strings are joined: ("Start",
        ' 0) gives "Start1".
        Return ItemName & ItemFieldNumber + 1
    End Function

    ''' <summary>
    ''' Builds one row per combination of values of the time columns, recursing one column per
    ''' level. The row count is the product of their NumberOfElements, so 7 and 24 give 168 rows.
    ''' ColumnValues holds the values already chosen for the columns before CurColumn.
    ''' </summary>
    Private Sub InitRows(ByVal ColumnValues() As Object, ByVal CurColumn As Integer, ByVal curRow As DataRow)
        ' With no fixed columns, curRow is still Nothing here and no row is added.
        If CurColumn >= privFixedFields.GetLength(0) Then
            'all initialization is done
            If Not curRow Is Nothing Then tGanttTable.Rows.Add(curRow)
            Exit Sub
        End If
        ' A non-time fixed column ends this branch without adding the pending row, so rows are
        ' added only when every fixed column is a time column.
        If Not privFixedFields(CurColumn).IsTimeColumn Then Exit Sub


        'if we have gotten here, then this is a time column - create the appropriate number of rows
        Dim myFixedColumn As FixedColumnDefinition = privFixedFields(CurColumn)
        Dim i As Integer
        Dim c As Integer

        'computing the number of rows we need to create to fit the expected number of elements
        For i = 0 To myFixedColumn.NumberOfElements - 1


            ' The first value at this level reuses the row handed down by the caller, which
            ' already holds the earlier columns. Later values need a fresh row refilled from
            ' ColumnValues.
            If i <> 0 Then curRow = Nothing

            If curRow Is Nothing Then
                curRow = tGanttTable.NewRow()

                'need to restore the previous values of the rows
                For c = 0 To CurColumn - 1
                    curRow.Item(c) = ColumnValues(c)
                Next c
            End If

            ' The function receives the row index i and the row, in which the columns before
            ' CurColumn are already set.
            ColumnValues(CurColumn) = myFixedColumn.EvaluateFunction.Invoke(myFixedColumn.InitialValue, myFixedColumn.InitObject, Me, i, curRow)
            curRow.Item(CurColumn) = ColumnValues(CurColumn)
            'at each row, check the next time period
            InitRows(ColumnValues, CurColumn + 1, curRow)
        Next

    End Sub

#End Region

#Region " Defining Data Set Properties and Elements "

    'Property DataSet DataTable NumberOfFields NumberOfItems ItemName ModifiedFlag [FieldValue] [FixedFieldValue]

    Public ReadOnly Property NumberOfFieldsForItem() As Integer
        Get
            Return privItemFields.GetLength(0)
        End Get
    End Property

    Public ReadOnly Property NumberOfFixedFields() As Integer
        Get
            Return privFixedFields.GetLength(0)
        End Get
    End Property

    Public ReadOnly Property NumberOfItems() As Integer
        Get
            If privItemNames Is Nothing Then Return 0
            Return privItemNames.GetLength(0)
        End Get
    End Property
    Default Public ReadOnly Property ItemName(ByVal ItemNumber As Integer) As String
        Get
            If privItemNames Is Nothing Then Return Nothing
            If ItemNumber < 0 Or ItemNumber >= privItemNames.GetLength(0) Then Return Nothing
            Return privItemNames(ItemNumber)
        End Get
    End Property
    Public ReadOnly Property FieldName(ByVal ItemNumber As Integer, ByVal FieldNumber As Integer) As String
        Get
            If ItemNumber < 0 Or ItemNumber >= privItemNames.GetLength(0) _
                Or FieldNumber < 0 Or FieldNumber >= privItemFields.GetLength(0) Then Return Nothing
            Return privItemFields(FieldNumber).ColumnName & ItemNumber + 1
        End Get
    End Property
    <System.ComponentModel.BrowsableAttribute(False)> _
    ReadOnly Property DataSet() As DataSet
        Get
            Return myDataSet
        End Get
    End Property
    <System.ComponentModel.BrowsableAttribute(False)> _
    ReadOnly Property DataTable() As DataTable
        Get
            If myDataSet Is Nothing Then Return Nothing
            Return myDataSet.Tables(0)
        End Get
    End Property

    Public Property ModifiedFlag() As Boolean
        Get
            Return privModifiedFlag
        End Get
        Set(ByVal Value As Boolean)
            privModifiedFlag = Value
            ' Clearing the flag commits all pending row changes with AcceptChanges. Setting it to
            ' True commits nothing.
            If Value = False And Not myDataSet Is Nothing Then
                myDataSet.AcceptChanges()
            End If

        End Set
    End Property

    Public Property FieldValue(ByVal ItemNumber As Integer, ByVal FieldName As String, ByVal Row As Integer) As Object
        'value carried by the field denoted by fieldname and itemnumber for the itemnumber-th item in row number row
        Get
            Return tGanttTable.Rows(Row)(EvaluateColumnIndex(ItemNumber, FieldName))
        End Get
        Set(ByVal Value As Object)
            Dim oldValue As Object = tGanttTable.Rows(Row)(EvaluateColumnIndex(ItemNumber, FieldName))
            ' The value is written and the flag set only when it differs, so writing back an equal
            ' value leaves ModifiedFlag unchanged.
            If Not oldValue.Equals(Value) Then
                tGanttTable.Rows(Row)(EvaluateColumnIndex(ItemNumber, FieldName)) = Value
                privModifiedFlag = True
            End If
        End Set

    End Property
    Public Property FieldValue(ByVal ItemNumber As Integer, ByVal FieldName As String, ByVal tRow As DataRow) As Object
        'value carried by the field denoted by fieldname and itemnumber for the itemnumber-th item in row
        Get
            Return tRow(EvaluateColumnIndex(ItemNumber, FieldName))
        End Get
        Set(ByVal Value As Object)
            Dim oldValue As Object = tRow(EvaluateColumnIndex(ItemNumber, FieldName))
            If Not oldValue.Equals(Value) Then
                tRow(EvaluateColumnIndex(ItemNumber, FieldName)) = Value
                privModifiedFlag = True
            End If
        End Set
    End Property

    Public Property FixedFieldValue(ByVal FieldName As String, ByVal Row As Integer) As Object
        'value carried by the field denoted by fieldname and itemnumber for the itemnumber-th item in row number row
        Get
            Return tGanttTable.Rows(Row)(EvaluateFixedColumnIndex(FieldName))
        End Get
        Set(ByVal Value As Object)
            Dim oldValue As Object = tGanttTable.Rows(Row)(EvaluateFixedColumnIndex(FieldName))
            If Not oldValue.Equals(Value) Then
                tGanttTable.Rows(Row)(EvaluateFixedColumnIndex(FieldName)) = Value
                privModifiedFlag = True
            End If
        End Set

    End Property
    Public Property FixedFieldValue(ByVal FieldName As String, ByVal tRow As DataRow) As Object
        'value carried by the field denoted by fieldname and itemnumber for the itemnumber-th item in row
        Get
            Return tRow(EvaluateFixedColumnIndex(FieldName))
        End Get
        Set(ByVal Value As Object)
            Dim oldValue As Object = tRow(EvaluateFixedColumnIndex(FieldName))
            If Not oldValue.Equals(Value) Then
                tRow(EvaluateFixedColumnIndex(FieldName)) = Value
                privModifiedFlag = True
            End If
        End Set
    End Property


    Private Function EvaluateColumnIndex(ByVal ItemNumber As Integer, ByVal FieldName As String) As Integer
        Dim startFixed As Integer = NumberOfFixedFields
        Dim I As Integer

        For I = 0 To privItemFields.GetLength(0) - 1
            If privItemFields(I).ColumnName = FieldName Then Exit For
        Next I
        'check if column was not found
        If I >= privItemFields.GetLength(0) Then Return -1

        ' An unknown field name returns -1. ItemNumber is not range-checked here.
        Return startFixed + ItemNumber * NumberOfFieldsForItem + I

    End Function
    Private Function EvaluateFixedColumnIndex(ByVal FieldName As String) As Integer
        Dim I As Integer

        For I = 0 To privFixedFields.GetLength(0) - 1
            If privFixedFields(I).ColumnName = FieldName Then Exit For
        Next I
        'check if column was not found
        If I >= privFixedFields.GetLength(0) Then Return -1

        Return I

    End Function

    Public Function GetItemType(ByVal col As Integer) As String
        'given column number, returns the ItemColumn name that col belongs to.
        'returns Nothing if col is a fixed column. Returns error if there was no Gantt Initialization
        col -= NumberOfFixedFields
        If col < 0 Then Return Nothing
        ' With 2 fixed columns and 3 fields per item, col 7 becomes 5, and 5 Mod 3 = 2 picks the
        ' third field's name.
        Return privItemFields(col Mod NumberOfFieldsForItem).ColumnName

    End Function

    Public Function GetItemNumber(ByVal col As Integer) As Integer
        'given column number, returns the number of the item that col belongs to.
        'returns -1 if col is a fixed column. Returns error if there was no Gantt Initialization
        col -= NumberOfFixedFields
        If col < 0 Then Return -1
        ' In the same example, 5 \ 3 = 1, which is the second item counting from 0.
        Return col \ NumberOfFieldsForItem

    End Function
#End Region


End Class
