Imports LybraVb
Imports System.Data.SqlClient

''' <summary>
''' Thin pass-through to comandatasetprocess. When the process call throws, the exception reaches
''' the caller.
''' </summary>
Public Class comandatasetflow
    ''' <summary>
    ''' One process object per flow instance, reused by every call made on that instance.
    ''' </summary>
    Dim comandatasetprocessobj As New comandatasetprocess()
    Public Function fillengNumFlow() As DataSet
        Try
            ' This DataSet is replaced by the process result on the next line, so the caller never
            ' receives it.
            Dim ds As New DataSet
            ds = comandatasetprocessobj.fillEngNumProcess()
            fillengNumFlow = ds
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function fillRankDetailDataset(ByVal engnum As String) As DataSet
        Try
            Dim ds As New DataSet
            ds = comandatasetprocessobj.fillRankDetailDatasetProcess(engnum)
            fillRankDetailDataset = ds
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function fillengDetailDataset( _
  ByVal Type As Integer, ByVal engnum As String) As DataSet
        Try
            Dim ds As New DataSet
            ds = comandatasetprocessobj.fillengDetailDatasetProcess(Type, engnum)
            fillengDetailDataset = ds
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function fillexdetailDataFlow( _
  ByVal engnum As String) As DataSet
        Try
            Dim ds As New DataSet
            ds = comandatasetprocessobj.fillexdetailDataProcess(engnum)
            fillexdetailDataFlow = ds
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Arguments go through unchanged and in the same order. dte stays a string, so no date parsing
    ''' happens here.
    ''' </summary>
    Public Function fillTotalDataFlow( _
    ByVal Type As Integer, _
    ByVal qrytyp As Integer, ByVal engnum As String, _
    ByVal dte As String) As DataSet
        Try
            Dim ds As New DataSet
            ds = comandatasetprocessobj.fillTotalDataProcess(Type, qrytyp, engnum, dte)
            fillTotalDataFlow = ds
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function fillRepeatTotalDataFlow( _
    ByVal Type As Integer, ByVal qrytyp As Integer, ByVal engnum As String) As DataSet
        Try
            Dim ds As New DataSet
            ds = comandatasetprocessobj.fillRepeatDataProcess(Type, qrytyp, engnum)
            fillRepeatTotalDataFlow = ds
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' This has no Try, so an exception from the process call reaches the caller.
    ''' </summary>
    Public Function UpdateRankflow( _
    ByVal engnum As String, ByVal updateval As String, ByVal updateField As String, ByVal rankcheck As Boolean) As Integer
        Dim result As Integer = comandatasetprocessobj.UpdateRankflowprocess(engnum, updateval, updateField, rankcheck)
        Return result
    End Function
    Public Function fillColumnNames() As DataSet
        Try
            Dim ds As New DataSet
            ds = comandatasetprocessobj.fillColumnNamesProcess()
            fillColumnNames = ds
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' fromdte and todte are forwarded as strings, with no format or ordering check here.
    ''' </summary>
    Public Function fillspcData( _
    ByVal fromdte As String, _
    ByVal todte As String, _
    ByVal columnname As String) As DataSet
        Try
            Dim ds As New DataSet
            ds = comandatasetprocessobj.fillspcDataProcess(fromdte, todte, columnname)
            fillspcData = ds
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function fillParetoData( _
    ByVal fromdte As String, _
    ByVal todte As String, _
    ByVal columnname As String, _
    ByVal type As String) As DataSet
        Try
            Dim ds As New DataSet
            ds = comandatasetprocessobj.fillParetoDataProcess(fromdte, todte, columnname, type)
            fillParetoData = ds
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function fillLoadListDataFlow(ByVal tblName As String, ByVal Typ As Integer) As DataSet
        Try
            Dim ds As New DataSet
            ds = comandatasetprocessobj.fillLoadListProcess(tblName, Typ)
            fillLoadListDataFlow = ds
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function fillLoadListDataFlowName(ByVal tblName As String) As DataSet
        Try
            Dim ds As New DataSet
            ds = comandatasetprocessobj.fillLoadListProcessName(tblName)
            fillLoadListDataFlowName = ds
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function fillLoadRRGridDataFlow(ByVal partType As String, ByVal tblname As String, ByVal engnum As String) As DataSet
        Try
            Dim ds As New DataSet
            ds = comandatasetprocessobj.fillLoadRRGridDataProcessName(partType, tblname, engnum)
            fillLoadRRGridDataFlow = ds
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function fillStandardCheckFlow(ByVal chkStandardType As String) As DataSet
        Try
            Dim ds As New DataSet
            ds = comandatasetprocessobj.fillRepeatDataProcess(chkStandardType)
            fillStandardCheckFlow = ds
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' As with UpdateRankflow, exceptions from the process call are not caught here.
    ''' </summary>
    Public Function UpdateStandardflow(ByVal standardType As String, ByVal qrytype As Integer, ByVal lsl As Double, ByVal offset As Double, ByVal usl As Double) As Integer
        Dim result As Integer = comandatasetprocessobj.UpdateStandardflowprocess(standardType, qrytype, lsl, offset, usl)
        Return result
    End Function

End Class
