Imports System.Data.SqlClient

Partial Public Class comandatasetprocess

	'fillLoadListProcessName
	Public Function fillLoadListProcessName(ByVal tblName As String)
		Try
			Dim sqlstr As String
			' Lists each engine number once, highest first, from the table the caller names.
			sqlstr = "select distinct engnum from " & tblName & " order by engnum desc"
			Return sqlFn.ExecuteQuery(sqlstr)
		Catch ex As Exception
			Throw
		End Try
	End Function

	'fillLoadRRGridDataProcessName
	Public Function fillLoadRRGridDataProcessName(ByVal partType As String, ByVal tblname As String, ByVal engnum As String) As DataSet
		Try
			Dim sqlstr As String
            ' partType names the column and engnum is pasted inside in(...), so it must already be
            ' a list like 'A1','A2'; null readings become 0 and values round to three places,
            ' 1.23456 giving 1.235.
            sqlstr = "select isnull(cast(" & partType & " as decimal(10,3)),'0')  as val,engnum from " & tblname & " where engnum in (" & engnum & ") order by uid desc"
			Return sqlFn.ExecuteQuery(sqlstr)
		Catch ex As Exception
			Throw
		End Try
	End Function

	'fillRepeatDataProcess
	Public Function fillRepeatDataProcess(ByVal chkStandardType As String) As DataSet
		Try
			Dim sqlstr As String
			' EX and IN keys of one part choose the same table, the one UpdateStandardflowprocess
			' writes for them, so both return identical rows.
			Select Case chkStandardType
			Case "EXSHIM", "INSHIM"
				sqlstr = "select * from tbStandard_MLARecheck"
			Case "EXCAMJOURNAL", "INCAMJOURNAL", "EXCAMBASE", "INCAMBASE", "EXJOURNAL", "INJOURNAL"
				sqlstr = "select * from tbStandard_Camshaft"
			Case "EXHEADHEIGHT", "INHEADHEIGHT"
				sqlstr = "select * from tbStandard_HeadHeight"
			Case "EXHEADBORE", "INHEADBORE"
				sqlstr = "select * from tbStandard_HeadBore"
			End Select
			Return sqlFn.ExecuteQuery(sqlstr)
		Catch ex As Exception
			Throw
		End Try
	End Function

End Class
