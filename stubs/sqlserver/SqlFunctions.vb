' Part of the SQL Server stand-in: SQLite functions for T-SQL's date text. A datetime is kept as
' text yyyy-mm-dd hh:mi:ss; left() and right() see it as SQL Server's default text
' "Mon dd yyyy hh:miAM", and CONVERT styles 111 and 120 give yyyy/mm/dd and yyyy-mm-dd hh:mi:ss.
Imports System.Globalization
Imports Mono.Data.Sqlite

Public Module SqlFunctions
    Private Registered As Boolean

    Public Sub Register()
        SyncLock GetType(SqlFunctions)
            If Registered Then Return
            SqliteFunction.RegisterFunction(GetType(LeftFunction))
            SqliteFunction.RegisterFunction(GetType(RightFunction))
            SqliteFunction.RegisterFunction(GetType(ConvertFunction))
            Registered = True
        End SyncLock
    End Sub

    Public Function AsDate(ByVal V As Object, ByRef D As DateTime) As Boolean
        If TypeOf V Is DateTime Then
            D = CDate(V)
            Return True
        End If
        Return TypeOf V Is String AndAlso Text.RegularExpressions.Regex.IsMatch(CStr(V), "^\d{4}-\d{2}-\d{2}") AndAlso
            DateTime.TryParse(CStr(V), CultureInfo.InvariantCulture, DateTimeStyles.None, D)
    End Function

    ' The value as SQL Server shows it by default.
    Public Function DefaultText(ByVal V As Object) As String
        Dim D As DateTime
        If Not AsDate(V, D) Then Return If(V Is Nothing OrElse V Is DBNull.Value, Nothing, Convert.ToString(V, CultureInfo.InvariantCulture))
        Return String.Format(CultureInfo.InvariantCulture, "{0:MMM} {1,2} {0:yyyy} {2,2}:{0:mm}{0:tt}", D, D.Day, D.ToString("%h", CultureInfo.InvariantCulture))
    End Function
End Module

<SqliteFunction(Name:="ss_left", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class LeftFunction
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal Args As Object()) As Object
        Dim S As String = DefaultText(Args(0))
        If S Is Nothing Then Return DBNull.Value
        Return S.Substring(0, Math.Min(S.Length, CInt(Args(1))))
    End Function
End Class

<SqliteFunction(Name:="ss_right", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class RightFunction
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal Args As Object()) As Object
        Dim S As String = DefaultText(Args(0))
        If S Is Nothing Then Return DBNull.Value
        Dim N As Integer = Math.Min(S.Length, CInt(Args(1)))
        Return S.Substring(S.Length - N)
    End Function
End Class

<SqliteFunction(Name:="ss_convert", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class ConvertFunction
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal Args As Object()) As Object
        Dim D As DateTime
        If Not AsDate(Args(0), D) Then
            Dim S As String = DefaultText(Args(0))
            Return If(S Is Nothing, CObj(DBNull.Value), S)
        End If
        Select Case CInt(Args(1))
            Case 111 : Return D.ToString("yyyy/MM/dd", CultureInfo.InvariantCulture)
            Case 120 : Return D.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            Case 23 : Return D.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
            ' Any style other than 111, 120 or 23 gives the default text here, while SQL Server
            ' formats each style it knows, such as 101 as mm/dd/yyyy.
            Case Else : Return DefaultText(D)
        End Select
    End Function
End Class
