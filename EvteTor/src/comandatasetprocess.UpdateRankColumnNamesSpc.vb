' Builds SQL text for a table named data and runs it through sqlFn. It can update one field of the
' row matching num, and can also reset that row's Status in tblRankCheck in the same call. It can
' also list selected column names of data, or read one column over a dbdate range. Text values are
' embedded with single quotes doubled, and column names are bracketed by QuoteIdentifier.
Imports System.Data
Imports System.Data.SqlClient
Imports LybraVb.sqlClass
Imports LybraVb.PayrollClass
Imports LybraVb.EncryptionClass

Partial Public Class comandatasetprocess

    Public Function UpdateRankflowprocess(ByVal engnum As String, ByVal updateval As String, ByVal updateField As String, ByVal rankcheck As Boolean) As Integer
        Dim sqlStr As String
        If rankcheck = False Then
            sqlStr = "update data set " & QuoteIdentifier(updateField) & "='" & Replace(updateval, "'", "''") & "' where num='" & Replace(engnum, "'", "''") & "'"
        Else
            ' Both statements go to ExecuteNonquery as one semicolon-separated batch, so the
            ' returned Integer is whatever it reports for that batch.
            sqlStr = "update data set " & QuoteIdentifier(updateField) & "='" & Replace(updateval, "'", "''") & "' where num='" & Replace(engnum, "'", "''") & "';update tblRankCheck set Status='N' where num='" & Replace(engnum, "'", "''") & "'"
        End If
        Return sqlFn.ExecuteNonquery(sqlStr)
    End Function

    Public Function fillColumnNamesProcess()
        Try
            ' Returns data's column names alphabetically, leaving out names ending in "ok" and the
            ' listed exact names and prefixes; whether a prefix such as 'FiELD' matches depends on
            ' collation.
            Dim str As String = "SELECT name FROM syscolumns WHERE [id] = OBJECT_ID('data') and right(name,2)!= 'ok' and name != 'ALLJUDGE' and name != 'dbdate' and name != 'Engnum' and left(name,3) != 'EXT'  and left(name,3) != 'INT'  and left(name,5) != 'FiELD'  and left(name,2) != 'ON' and left(name,3) != 'NUM'  and left(name,5) != 'NOWON' and name != 'TEMP'  order  by name"
            Return sqlFn.ExecuteQuery(str)

        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function fillspcDataProcess(ByVal fromdte As String, ByVal todte As String, ByVal columnname As String) As DataSet
        Try
            ' Style 111 renders dbdate as yyyy/mm/dd text, so fromdte and todte must use that same
            ' form for the string BETWEEN to match by date; both ends are inclusive. Null values
            ' come back as 0, and any error reaches the caller.
            Dim str As String = "select isnull(cast(" & QuoteIdentifier(columnname) & " as decimal(10,2)),'0') as " & QuoteIdentifier(columnname) & ",engnum from data where CONVERT(varchar(30), dbdate, 111) between '" & Replace(fromdte, "'", "''") & "' and '" & Replace(todte, "'", "''") & "' order by num desc"
            Return sqlFn.ExecuteQuery(str)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Shared Function QuoteIdentifier(ByVal name As String) As String
        ' Doubles any closing bracket, so a]b becomes [a]]b] and cannot end the identifier early.
        Return "[" & Replace(name, "]", "]]") & "]"
    End Function
End Class
