' Part of the SQL Server stand-in: writes the TDS tokens of a reply (little-endian).
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports Mono.Data.Sqlite

Public Class TokenWriter
    Private ReadOnly Buffer As New MemoryStream
    Private ReadOnly Out As New BinaryWriter(Buffer, Encoding.Unicode)

    Private Enum Kind
        Int
        BigInt
        Float
        Moment
        Text
    End Enum

    Public Function ToArray() As Byte()
        Out.Flush()
        Return Buffer.ToArray()
    End Function

    Public Sub Raw(ByVal Bytes As Byte())
        Out.Write(Bytes)
    End Sub

    ' A 1-byte character count, then the text in UTF-16.
    Public Sub BVarChar(ByVal Text As String)
        Out.Write(CByte(Text.Length))
        Out.Write(Encoding.Unicode.GetBytes(Text))
    End Sub

    ' A token with a 2-byte length before its body.
    Public Sub Token(ByVal Type As Byte, ByVal Body As TokenWriter)
        Dim Bytes As Byte() = Body.ToArray()
        Out.Write(Type)
        Out.Write(CUShort(Bytes.Length))
        Out.Write(Bytes)
    End Sub

    Public Sub Done(ByVal Type As Byte, ByVal Status As UShort, ByVal Count As Long)
        Out.Write(Type)
        Out.Write(Status)
        Out.Write(CUShort(If(Count > 0 OrElse (Status And &H10) <> 0, &HC1, 0)))
        Out.Write(Count)
    End Sub

    Public Sub ErrorMessage(ByVal Number As Integer, ByVal Message As String)
        Dim Body As New TokenWriter
        Body.Out.Write(Number)
        Body.Out.Write(CByte(1))
        Body.Out.Write(CByte(16))
        Body.Out.Write(CUShort(Message.Length))
        Body.Out.Write(Encoding.Unicode.GetBytes(Message))
        Body.BVarChar("SQLSTANDIN")
        Body.BVarChar("")
        Body.Out.Write(1)
        Token(&HAA, Body)
    End Sub

    ' Column metadata and one row token a row. Each column's type comes from its values: whole
    ' numbers, decimals, dates or text; numbers written as text in a numeric column count as
    ' numbers, as SQL Server converts them to the column's type.
    Public Function ResultSet(ByVal Reader As SqliteDataReader) As Integer
        ' All rows are read before the metadata because each column's type comes from its values,
        ' while SQL Server streams rows under types taken from the column declarations.
        Dim Rows As New List(Of Object())
        While Reader.Read()
            Dim Values(Reader.FieldCount - 1) As Object
            Reader.GetValues(Values)
            Rows.Add(Values)
        End While
        Dim Kinds(Reader.FieldCount - 1) As Kind
        Out.Write(CByte(&H81))
        Out.Write(CUShort(Reader.FieldCount))
        For C As Integer = 0 To Reader.FieldCount - 1
            Kinds(C) = KindOf(Rows, C, Reader.GetDataTypeName(C))
            Out.Write(0)
            Out.Write(CUShort(1))
            Select Case Kinds(C)
                Case Kind.Int : Out.Write(New Byte() {&H26, 4})
                Case Kind.BigInt : Out.Write(New Byte() {&H26, 8})
                ' A decimal value goes out as an 8-byte float, where SQL Server sends decimal
                ' columns in its exact decimal form.
                Case Kind.Float : Out.Write(New Byte() {&H6D, 8})
                Case Kind.Moment : Out.Write(New Byte() {&H6F, 8})
                Case Else : Out.Write(New Byte() {&HE7, &H40, &H1F, 9, 4, &HD0, 0, &H34})
            End Select
            BVarChar(Reader.GetName(C))
        Next
        For Each Values As Object() In Rows
            Out.Write(CByte(&HD1))
            For C As Integer = 0 To Values.Length - 1
                WriteValue(Kinds(C), Values(C))
            Next
        Next
        Return Rows.Count
    End Function

    Private Shared Function KindOf(ByVal Rows As List(Of Object()), ByVal C As Integer, ByVal Declared As String) As Kind
        Dim Numbers, Reals, Others, Big, Moments As Boolean
        For Each Values As Object() In Rows
            Dim V As Object = Values(C)
            Dim D As Double
            If V Is DBNull.Value OrElse V Is Nothing Then
            ElseIf TypeOf V Is Long OrElse TypeOf V Is Integer Then
                Numbers = True
                Big = Big OrElse Math.Abs(CLng(V)) > Integer.MaxValue
            ElseIf TypeOf V Is Double OrElse TypeOf V Is Decimal OrElse TypeOf V Is Single Then
                Numbers = True
                Reals = True
            ElseIf TypeOf V Is DateTime Then
                Moments = True
            ElseIf TypeOf V Is String AndAlso Double.TryParse(CStr(V), NumberStyles.Float, CultureInfo.InvariantCulture, D) Then
                Reals = Reals OrElse D <> Math.Floor(D)
            Else
                Others = True
            End If
        Next
        If Moments AndAlso Not Numbers AndAlso Not Others Then Return Kind.Moment
        If Numbers AndAlso Not Others AndAlso Not Moments Then Return If(Reals, Kind.Float, If(Big, Kind.BigInt, Kind.Int))
        If Numbers OrElse Others OrElse Moments Then Return Kind.Text
        Declared = If(Declared, "").ToLowerInvariant()
        If Declared.Contains("int") Then Return Kind.Int
        If Declared.Contains("float") OrElse Declared.Contains("real") Then Return Kind.Float
        If Declared.Contains("date") Then Return Kind.Moment
        Return Kind.Text
    End Function

    Private Sub WriteValue(ByVal K As Kind, ByVal V As Object)
        Dim IsNull As Boolean = V Is DBNull.Value OrElse V Is Nothing
        Select Case K
            Case Kind.Int, Kind.BigInt, Kind.Float, Kind.Moment
                If IsNull Then
                    Out.Write(CByte(0))
                ElseIf K = Kind.Int Then
                    Out.Write(CByte(4))
                    Out.Write(CInt(Number(V)))
                ElseIf K = Kind.BigInt Then
                    Out.Write(CByte(8))
                    Out.Write(CLng(Number(V)))
                ElseIf K = Kind.Float Then
                    Out.Write(CByte(8))
                    Out.Write(Number(V))
                Else
                    Dim Moment As DateTime = CDate(V)
                    Out.Write(CByte(8))
                    Out.Write((Moment.Date - New DateTime(1900, 1, 1)).Days)
                    Out.Write(CUInt(Math.Round(Moment.TimeOfDay.TotalMilliseconds * 0.3)))
                End If
            Case Else
                If IsNull Then
                    Out.Write(&HFFFFUS)
                Else
                    Dim Bytes As Byte() = Encoding.Unicode.GetBytes(TextOf(V))
                    Out.Write(CUShort(Bytes.Length))
                    Out.Write(Bytes)
                End If
        End Select
    End Sub

    Private Shared Function Number(ByVal V As Object) As Double
        If TypeOf V Is String Then Return Double.Parse(CStr(V), NumberStyles.Float, CultureInfo.InvariantCulture)
        Return Convert.ToDouble(V, CultureInfo.InvariantCulture)
    End Function

    Private Shared Function TextOf(ByVal V As Object) As String
        If TypeOf V Is DateTime Then Return CDate(V).ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)
        Return Convert.ToString(V, CultureInfo.InvariantCulture)
    End Function
End Class
