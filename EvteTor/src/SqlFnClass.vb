Imports System.Data.Odbc

Public Class SqlFnClass
    ''' <summary>
    ''' Runs a batch and gives one table per result set, in statement order.
    ''' </summary>
    Public Function ExecuteQuery(ByVal sql As String) As DataSet
        Using con As OdbcConnection = Open()
            Dim ds As New DataSet
            Dim da As New OdbcDataAdapter(sql, con)
            da.Fill(ds)
            Return ds
        End Using
    End Function

    ''' <summary>
    ''' Runs a statement and gives the number of rows it changed.
    ''' </summary>
    Public Function ExecuteNonquery(ByVal sql As String) As Integer
        Using con As OdbcConnection = Open()
            Dim cmd As New OdbcCommand(sql, con)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    Private Function Open() As OdbcConnection
        Dim con As OdbcConnection = New ConnectionClass().Conobj
        If con Is Nothing Then Throw New InvalidOperationException("Server Not Found")
        Return con
    End Function
End Class
