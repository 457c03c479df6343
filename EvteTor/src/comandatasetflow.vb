' Routes each data request straight to one method of a shared comandatasetprocess object, passing
' the arguments in the same order and returning its DataSet or Integer untouched. No argument is
' checked or converted here, so dates, table names and column names reach the process layer
' exactly as given. Calls need no particular order. The only state is the process object held in
' the field.
Imports LybraVb
Imports System.Data.SqlClient

''' <summary>
''' Thin pass-through to comandatasetprocess. When the process call throws, the exception reaches
''' the caller.
''' </summary>
Public Class comandatasetflow
    ''' <summary>
    ''' Created once when the flow object is constructed and reused by every method, so one flow
    ''' instance always talks to the same process instance.
    ''' </summary>
    Dim comandatasetprocessobj As New comandatasetprocess()
    Public Function fillengNumFlow() As DataSet
        Try
            Return comandatasetprocessobj.fillEngNumProcess()
        Catch ex As Exception
            ' A bare Throw rethrows the caught exception with its original stack trace intact. The
            ' same pattern repeats in each Try block below, so these blocks add no handling of
            ' their own.
            Throw
        End Try
    End Function
    Public Function fillRankDetailDataset(ByVal engnum As String) As DataSet
        Try
            Return comandatasetprocessobj.fillRankDetailDatasetProcess(engnum)
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function fillengDetailDataset( _
  ByVal Type As Integer, ByVal engnum As String) As DataSet
        Try
            Return comandatasetprocessobj.fillengDetailDatasetProcess(Type, engnum)
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function fillexdetailDataFlow( _
  ByVal engnum As String) As DataSet
        Try
            Return comandatasetprocessobj.fillexdetailDataProcess(engnum)
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The arguments are forwarded by position as Type, qrytyp, engnum, dte. Type and qrytyp are
    ''' both Integer, so swapping them here would compile and silently pass the wrong values.
    ''' </summary>
    Public Function fillTotalDataFlow( _
    ByVal Type As Integer, _
    ByVal qrytyp As Integer, ByVal engnum As String, _
    ByVal dte As String) As DataSet
        Try
            Return comandatasetprocessobj.fillTotalDataProcess(Type, qrytyp, engnum, dte)
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function fillRepeatTotalDataFlow( _
    ByVal Type As Integer, ByVal qrytyp As Integer, ByVal engnum As String) As DataSet
        Try
            Return comandatasetprocessobj.fillRepeatDataProcess(Type, qrytyp, engnum)
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' This has no Try, so an exception from the process call reaches the caller.
    ''' </summary>
    Public Function UpdateRankflow( _
    ByVal engnum As String, ByVal updateval As String, ByVal updateField As String, ByVal rankcheck As Boolean) As Integer
        Return comandatasetprocessobj.UpdateRankflowprocess(engnum, updateval, updateField, rankcheck)
    End Function
    Public Function fillColumnNames() As DataSet
        Try
            Return comandatasetprocessobj.fillColumnNamesProcess()
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function fillspcData( _
    ByVal fromdte As String, _
    ByVal todte As String, _
    ByVal columnname As String) As DataSet
        ' fromdte and todte stay strings and are never parsed here, so their format must be
        ' whatever the process method expects.
        Try
            Return comandatasetprocessobj.fillspcDataProcess(fromdte, todte, columnname)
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
            Return comandatasetprocessobj.fillParetoDataProcess(fromdte, todte, columnname, type)
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function fillLoadListDataFlow(ByVal tblName As String, ByVal Typ As Integer) As DataSet
        Try
            Return comandatasetprocessobj.fillLoadListProcess(tblName, Typ)
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function fillLoadListDataFlowName(ByVal tblName As String) As DataSet
        Try
            Return comandatasetprocessobj.fillLoadListProcessName(tblName)
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function fillLoadRRGridDataFlow(ByVal partType As String, ByVal tblname As String, ByVal engnum As String) As DataSet
        Try
            Return comandatasetprocessobj.fillLoadRRGridDataProcessName(partType, tblname, engnum)
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function fillStandardCheckFlow(ByVal chkStandardType As String) As DataSet
        Try
            ' This calls a one-argument fillRepeatDataProcess, a different overload from the
            ' three-argument call in fillRepeatTotalDataFlow. Which one runs is chosen by the
            ' argument count and types.
            Return comandatasetprocessobj.fillRepeatDataProcess(chkStandardType)
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function UpdateStandardflow(ByVal standardType As String, ByVal qrytype As Integer, ByVal lsl As Double, ByVal offset As Double, ByVal usl As Double) As Integer
        ' Like UpdateRankflow, this has no Try block. The lsl, offset and usl Doubles go to the
        ' process method unchanged, in that order.
        Return comandatasetprocessobj.UpdateStandardflowprocess(standardType, qrytype, lsl, offset, usl)
    End Function

End Class
