' Part of the SQL Server stand-in: reads the parameters of an RPC request (sp_executesql) into
' .NET values; dates become SQLite's text form yyyy-mm-dd hh:mi:ss.
Imports System.Text

Public Class RpcReader
    Private ReadOnly Data As Byte()
    Private Pos As Integer

    ' Skips the headers, the procedure (name or id) and the option flags.
    Public Sub New(ByVal Message As Byte())
        Data = Message
        Pos = BitConverter.ToInt32(Data, 0)
        Dim NameLength As Integer = Word()
        ' The procedure's name or id is never looked at, so any RPC call runs as sp_executesql,
        ' where SQL Server would run the procedure it names.
        Pos += If(NameLength = &HFFFF, 2, NameLength * 2)
        Pos += 2
    End Sub

    Public ReadOnly Property AtEnd() As Boolean
        Get
            Return Pos >= Data.Length
        End Get
    End Property

    Public Function Parameter() As Object
        ' The name and status byte are skipped, so an output parameter gets no value back, unlike
        ' SQL Server, which returns output parameters.
        Pos += 1 + Data(Pos) * 2 + 1
        Dim Type As Byte = Data(Pos)
        Pos += 1
        Select Case Type
            Case &H26, &H68, &H6D, &H6F
                Pos += 1
                Dim Length As Integer = Take(1)(0)
                If Length = 0 Then Return DBNull.Value
                Dim V As Byte() = Take(Length)
                Select Case Type
                    Case &H6D : Return If(Length = 4, CDbl(BitConverter.ToSingle(V, 0)), BitConverter.ToDouble(V, 0))
                    Case &H6F : Return Moment(New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(V, 0)).AddMilliseconds(BitConverter.ToUInt32(V, 4) / 0.3))
                    Case &H68 : Return CLng(V(0))
                    Case Else
                        Dim Wide(7) As Byte
                        Array.Copy(V, Wide, Length)
                        If V(Length - 1) >= &H80 Then
                            For I As Integer = Length To 7
                                Wide(I) = &HFF
                            Next
                        End If
                        Return BitConverter.ToInt64(Wide, 0)
                End Select
            Case &HE7, &HA7, &HEF, &HAF
                Pos += 7
                Dim Length As Integer = Word()
                If Length = &HFFFF Then Return DBNull.Value
                Return TextOf(Type, Take(Length))
            Case &H63, &H23
                Pos += 9
                Dim Length As Integer = BitConverter.ToInt32(Take(4), 0)
                If Length < 0 Then Return DBNull.Value
                Return TextOf(Type, Take(Length))
            Case &H2A
                Dim Scale As Integer = Take(1)(0)
                Dim Length As Integer = Take(1)(0)
                If Length = 0 Then Return DBNull.Value
                Dim V As Byte() = Take(Length)
                Dim Time(7) As Byte
                Array.Copy(V, Time, Length - 3)
                Dim Days As Integer = V(Length - 3) + V(Length - 2) * 256 + V(Length - 1) * 65536
                Dim Ticks As Long = BitConverter.ToInt64(Time, 0) * CLng(Math.Pow(10, 7 - Scale))
                Return Moment(New DateTime(1, 1, 1).AddDays(Days).AddTicks(Ticks))
            Case Else
                Throw New NotSupportedException("parameter type " & Type)
        End Select
    End Function

    Private Function Word() As Integer
        Dim V As Integer = BitConverter.ToUInt16(Data, Pos)
        Pos += 2
        Return V
    End Function

    Private Function Take(ByVal Count As Integer) As Byte()
        Dim V(Count - 1) As Byte
        Array.Copy(Data, Pos, V, 0, Count)
        Pos += Count
        Return V
    End Function

    Private Shared Function TextOf(ByVal Type As Byte, ByVal Bytes As Byte()) As String
        ' Single-byte text is read as UTF-8 here, while SQL Server reads it in the code page of
        ' the parameter's collation.
        If Type = &HA7 OrElse Type = &HAF OrElse Type = &H23 Then Return Encoding.UTF8.GetString(Bytes)
        Return Encoding.Unicode.GetString(Bytes)
    End Function

    Private Shared Function Moment(ByVal D As DateTime) As String
        Return D.ToString(If(D.Millisecond = 0, "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.fff"), Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
