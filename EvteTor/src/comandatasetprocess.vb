' Reads engine records from the data table and tblRankCheck by building SQL text and handing it to
' the shared SqlFnClass instance's ExecuteQuery. Each method sends one or two SELECT statements in
' a single batch, so the caller gets one result table per statement, in statement order. The first
' method finds the newest record number and the rank flags. The others use a record number or
' engine number to fetch rank values or measurement details. Every user value is embedded in a
' quoted literal after doubling its single quotes.
Imports System.Data.SqlClient
Partial Public Class comandatasetprocess

    ''' <summary>
    ''' A single SqlFnClass instance per object, used by every method here, so all queries from one
    ''' comandatasetprocess go through the same helper.
    ''' </summary>
    Dim sqlFn As New SqlFnClass
    ''' <summary>
    ''' Returns two tables in statement order: the data row with the highest num, then every
    ''' tblRankCheck row whose Status is 'y'. Any exception reaches the caller.
    ''' </summary>
    Public Function fillEngNumProcess()
        Try

            ' Descending order with top 1 yields the largest num. If data is empty, the first
            ' table has no rows, but the second still comes back.
            Dim st As String = "select top 1 num,engnum from data order by num desc;SELECT num, EngNo, Status FROM tblRankCheck WHERE (Status = 'y')"
            ' The function has no As clause, so it returns Object, and the caller must cast the
            ' result.
            Return sqlFn.ExecuteQuery(st)

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The argument is matched against num, the record number, not against engnum. Any exception
    ''' reaches the caller.
    ''' </summary>
    Public Function fillRankDetailDatasetProcess(ByVal engnum As String) As DataSet
        Try

            ' Both statements filter on the same num. The first returns the EX rank columns and
            ' the second returns the IN rank columns plus dbdate. isnull turns a null rank into
            ' the string '0', so readers of the tables never see DBNull in these columns.
            Dim st As String = "select num,engnum, isnull(EXRANK1,'0') as EXRANK1,isnull(EXRANK2,'0') as EXRANK2,isnull(EXRANK3,'0') as EXRANK3,isnull(EXRANK4,'0') as EXRANK4,isnull(EXRANK5,'0') as EXRANK5,isnull(EXRANK6,'0') as EXRANK6,isnull(EXRANK7,'0') as EXRANK7,isnull(EXRANK8,'0') as EXRANK8,isnull(EXADJUSTMENTRANK1,'0') as EXADJUSTMENTRANK1,isnull(EXADJUSTMENTRANK2,'0') as EXADJUSTMENTRANK2,isnull(EXADJUSTMENTRANK3,'0') as EXADJUSTMENTRANK3,isnull(EXADJUSTMENTRANK4,'0') as EXADJUSTMENTRANK4,isnull(EXADJUSTMENTRANK5,'0') as EXADJUSTMENTRANK5,isnull(EXADJUSTMENTRANK6,'0') as EXADJUSTMENTRANK6,isnull(EXADJUSTMENTRANK7,'0') as EXADJUSTMENTRANK7,isnull(EXADJUSTMENTRANK8,'0') as EXADJUSTMENTRANK8 from data where num='" & Replace(engnum, "'", "''") & "' order by num desc ;select num,engnum,isnull(INRANK1,'0') as INRANK1,isnull(INRANK2,'0') as INRANK2,isnull(INRANK3,'0') as INRANK3,isnull(INRANK4,'0') as INRANK4,isnull(INRANK5,'0') as INRANK5,isnull(INRANK6,'0') as INRANK6,isnull(INRANK7,'0') as INRANK7,isnull(INRANK8,'0') as INRANK8,isnull(INADJUSTMENTRANK1,'0') as INADJUSTMENTRANK1,isnull(INADJUSTMENTRANK2,'0') as INADJUSTMENTRANK2,isnull(INADJUSTMENTRANK3,'0') as INADJUSTMENTRANK3,isnull(INADJUSTMENTRANK4,'0') as INADJUSTMENTRANK4,isnull(INADJUSTMENTRANK5,'0') as INADJUSTMENTRANK5,isnull(INADJUSTMENTRANK6,'0') as INADJUSTMENTRANK6,isnull(INADJUSTMENTRANK7,'0') as INADJUSTMENTRANK7,isnull(INADJUSTMENTRANK8,'0') as INADJUSTMENTRANK8,dbdate from data where num='" & Replace(engnum, "'", "''") & "' order by num desc "

            ' Doubling quotes in the concatenation keeps an apostrophe inside the literal, so ab'c
            ' is sent as 'ab''c'.
            Return sqlFn.ExecuteQuery(st)
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Type chooses the column to match: 1 means engnum, 2 means the date of dbdate, 3 means num.
    ''' Any other value leaves cmdText unset, and running the empty command throws.
    ''' </summary>
    Public Function fillengDetailDatasetProcess(ByVal Type As Integer, ByVal engnum As String)
        Try
            ' The variable stays Nothing unless one of the three cases below assigns it.
            Dim cmdText As String
            Select Case (Type)
                Case 1
                    cmdText = "select  num,engnum,dbdate from data where engnum='" & Replace(engnum, "'", "''") & "' order by num desc "
                    Exit Select

                ' Style 111 of CONVERT renders dbdate as yyyy/mm/dd with no time part. The
                ' argument must use that exact form, and any time of day on that date matches.
                Case 2
                    cmdText = "select num,engnum,dbdate from data where CONVERT(varchar(30), dbdate, 111)='" & Replace(engnum, "'", "''") & "' order by num desc"
                    Exit Select

                Case 3
                    cmdText = "select  num,engnum,dbdate from data where num='" & Replace(engnum, "'", "''") & "' order by num desc"
                    Exit Select

            End Select
            ' Every case returns the same three columns, num, engnum and dbdate, newest num first,
            ' so callers can read the table the same way whatever Type was.
            Return Me.sqlFn.ExecuteQuery(cmdText)
        Catch ex As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' This method has no Try, so any exception reaches the caller.
    ''' </summary>
    Public Function fillexdetailDataProcess(ByVal engnum As String) As DataSet
        ' The batch holds two SELECTs on the same num. The first returns the EX measurement group
        ' and the second returns the IN group, and each table ends with dbdate.
        Dim st As String
        ' Each measured value is cast to decimal(10,3), which rounds it to three decimal places;
        ' 12.34567 comes back as 12.346. A stored value needing more than seven integer digits
        ' raises an overflow error. The bore and JOUR groups only have columns 1 to 4, so the
        ' constant '' columns 5 to 8 give every group eight columns with matching names. Only
        ' ADJUSTMENTRANK1 is wrapped in isnull, so the other rank and adjustment columns may still
        ' hold null.
        st = "select cast(exbore1 as decimal(10,3)) as exbore1,cast(exbore2 as decimal(10,3)) as exbore2,cast(exbore3 as decimal(10,3)) as exbore3,cast(exbore4 as decimal(10,3)) as exbore4,'' as 'exbore5','' as 'exbore6' ,'' as 'exbore7' ,'' as 'exbore8'  ,cast(EXHEAD1 as decimal(10,3)) as EXHEAD1,cast(EXHEAD2 as decimal(10,3)) as EXHEAD2,cast(EXHEAD3 as decimal(10,3)) as EXHEAD3,cast(EXHEAD4 as decimal(10,3)) as EXHEAD4,cast(EXHEAD5 as decimal(10,3)) as EXHEAD5,cast(EXHEAD6 as decimal(10,3)) as EXHEAD6,cast(EXHEAD7 as decimal(10,3)) as EXHEAD7,cast(EXHEAD8 as decimal(10,3)) as EXHEAD8,cast(EXCBASE1 as decimal(10,3)) as EXCBASE1,cast(EXCBASE2 as decimal(10,3)) as EXCBASE2,cast(EXCBASE3 as decimal(10,3)) as EXCBASE3,cast(EXCBASE4 as decimal(10,3)) as EXCBASE4,cast(EXCBASE5 as decimal(10,3)) as EXCBASE5,cast(EXCBASE6 as decimal(10,3)) as EXCBASE6,cast(EXCBASE7 as decimal(10,3)) as EXCBASE7,cast(EXCBASE8 as decimal(10,3)) as EXCBASE8,cast(EXJOUR1 as decimal(10,3)) as EXJOUR1,cast(EXJOUR2 as decimal(10,3)) as EXJOUR2,cast(EXJOUR3 as decimal(10,3)) as EXJOUR3,cast(EXJOUR4 as decimal(10,3)) as EXJOUR4,'' as 'EXJOUR5','' as 'EXJOUR6' ,'' as 'EXJOUR7' ,'' as 'EXJOUR8'  ,cast(EXCAMJR1 as decimal(10,3)) as EXCAMJR1,cast(EXCAMJR2 as decimal(10,3)) as EXCAMJR2,cast(EXCAMJR3 as decimal(10,3)) as EXCAMJR3,cast(EXCAMJR4 as decimal(10,3)) as EXCAMJR4,cast(EXCAMJR5 as decimal(10,3)) as EXCAMJR5,cast(EXCAMJR6 as decimal(10,3)) as EXCAMJR6,cast(EXCAMJR7 as decimal(10,3)) as EXCAMJR7,cast(EXCAMJR8 as decimal(10,3)) as EXCAMJR8,cast(EXOFFSET1 as decimal(10,3)) as EXOFFSET1,cast(EXOFFSET2 as decimal(10,3)) as EXOFFSET2,cast(EXOFFSET3 as decimal(10,3)) as EXOFFSET3,cast(EXOFFSET4 as decimal(10,3)) as EXOFFSET4,cast(EXOFFSET5 as decimal(10,3)) as EXOFFSET5,cast(EXOFFSET6 as decimal(10,3)) as EXOFFSET6,cast(EXOFFSET7 as decimal(10,3)) as EXOFFSET7,cast(EXOFFSET8 as decimal(10,3)) as EXOFFSET8,cast(EXSHIM1 as decimal(10,3)) as EXSHIM1,cast(EXSHIM2 as decimal(10,3)) as EXSHIM2,cast(EXSHIM3 as decimal(10,3)) as EXSHIM3,cast(EXSHIM4 as decimal(10,3)) as EXSHIM4,cast(EXSHIM5 as decimal(10,3)) as EXSHIM5,cast(EXSHIM6 as decimal(10,3)) as EXSHIM6,cast(EXSHIM7 as decimal(10,3)) as EXSHIM7,cast(EXSHIM8 as decimal(10,3)) as EXSHIM8,EXRANK1,EXRANK2,EXRANK3,EXRANK4,EXRANK5,EXRANK6,EXRANK7,EXRANK8,isnull(EXADJUSTMENTRANK1,'0') as EXADJUSTMENTRANK1,EXADJUSTMENTRANK2,EXADJUSTMENTRANK3,EXADJUSTMENTRANK4,EXADJUSTMENTRANK5,EXADJUSTMENTRANK6,EXADJUSTMENTRANK7,EXADJUSTMENTRANK8,dbdate from data where num='" & Replace(engnum, "'", "''") & "';select cast(inbore1 as decimal(10,3)) as inbore1,cast(inbore2 as decimal(10,3)) as inbore2,cast(inbore3 as decimal(10,3)) as inbore3,cast(inbore4 as decimal(10,3)) as inbore4,'' as 'inbore5','' as 'inbore6' ,'' as 'inbore7' ,'' as 'inbore8'  ,cast(inHEAD1 as decimal(10,3)) as inHEAD1,cast(inHEAD2 as decimal(10,3)) as inHEAD2,cast(inHEAD3 as decimal(10,3)) as inHEAD3,cast(inHEAD4 as decimal(10,3)) as inHEAD4,cast(inHEAD5 as decimal(10,3)) as inHEAD5,cast(inHEAD6 as decimal(10,3)) as inHEAD6,cast(inHEAD7 as decimal(10,3)) as inHEAD7,cast(inHEAD8 as decimal(10,3)) as inHEAD8,cast(inCBASE1 as decimal(10,3)) as inCBASE1,cast(inCBASE2 as decimal(10,3)) as inCBASE2,cast(inCBASE3 as decimal(10,3)) as inCBASE3,cast(inCBASE4 as decimal(10,3)) as inCBASE4,cast(inCBASE5 as decimal(10,3)) as inCBASE5,cast(inCBASE6 as decimal(10,3)) as inCBASE6,cast(inCBASE7 as decimal(10,3)) as inCBASE7,cast(inCBASE8 as decimal(10,3)) as inCBASE8,cast(inJOUR1 as decimal(10,3)) as inJOUR1,cast(inJOUR2 as decimal(10,3)) as inJOUR2,cast(inJOUR3 as decimal(10,3)) as inJOUR3,cast(inJOUR4 as decimal(10,3)) as inJOUR4,'' as 'inJOUR5','' as 'inJOUR6' ,'' as 'inJOUR7' ,'' as 'inJOUR8'  ,cast(inCAMJR1 as decimal(10,3)) as inCAMJR1,cast(inCAMJR2 as decimal(10,3)) as inCAMJR2,cast(inCAMJR3 as decimal(10,3)) as inCAMJR3,cast(inCAMJR4 as decimal(10,3)) as inCAMJR4,cast(inCAMJR5 as decimal(10,3)) as inCAMJR5,cast(inCAMJR6 as decimal(10,3)) as inCAMJR6,cast(inCAMJR7 as decimal(10,3)) as inCAMJR7,cast(inCAMJR8 as decimal(10,3)) as inCAMJR8,cast(inOFFSET1 as decimal(10,3)) as inOFFSET1,cast(inOFFSET2 as decimal(10,3)) as inOFFSET2,cast(inOFFSET3 as decimal(10,3)) as inOFFSET3,cast(inOFFSET4 as decimal(10,3)) as inOFFSET4,cast(inOFFSET5 as decimal(10,3)) as inOFFSET5,cast(inOFFSET6 as decimal(10,3)) as inOFFSET6,cast(inOFFSET7 as decimal(10,3)) as inOFFSET7,cast(inOFFSET8 as decimal(10,3)) as inOFFSET8,cast(inSHIM1 as decimal(10,3)) as inSHIM1,cast(inSHIM2 as decimal(10,3)) as inSHIM2,cast(inSHIM3 as decimal(10,3)) as inSHIM3,cast(inSHIM4 as decimal(10,3)) as inSHIM4,cast(inSHIM5 as decimal(10,3)) as inSHIM5,cast(inSHIM6 as decimal(10,3)) as inSHIM6,cast(inSHIM7 as decimal(10,3)) as inSHIM7,cast(inSHIM8 as decimal(10,3)) as inSHIM8,inRANK1,inRANK2,inRANK3,inRANK4,inRANK5,inRANK6,inRANK7,inRANK8,isnull(inADJUSTMENTRANK1,'0') as inADJUSTMENTRANK1,inADJUSTMENTRANK2,inADJUSTMENTRANK3,inADJUSTMENTRANK4,inADJUSTMENTRANK5,inADJUSTMENTRANK6,inADJUSTMENTRANK7,inADJUSTMENTRANK8,dbdate from data where num='" & Replace(engnum, "'", "''") & "'"
        ' When no row has this num, both tables come back empty rather than raising an error.
        Return sqlFn.ExecuteQuery(st)
    End Function
End Class
