Imports System.Data.SqlClient
Partial Public Class comandatasetprocess
#Region "Declarations"
#End Region
#Region "Methods"
'**************************************************************************************
'This method fills the measurement data of the given type for the specified date or engine number
'**************************************************************************************
Public Function fillTotalDataProcess(ByVal Type As Integer, ByVal qrytyp As Integer, ByVal engnum As String, ByVal dte As String) As DataSet
    ' Every branch below only builds text, and the one database call is at the end, so any
    ' failure, whether from building or from running the batch, goes to the Catch.
    Try
        ' query is set only inside a matching Case, so a Type outside 1 to 9 reaches ExecuteQuery
        ' with query still Nothing. Within each Type, any qrytyp other than 1 means the
        ' record-number filter.
        Dim query As String
        ' Doubling each single quote keeps a quote inside the value from closing the SQL string
        ' literal. A value like A'B reaches the server as A''B and is compared as A'B.
        dte = Replace(dte, "'", "''")
        ' Both arguments are escaped once here, before the Select, so every branch splices in text
        ' that is already escaped. Because they are ByVal, the reassignment changes only these
        ' local copies and never the caller's strings.
        engnum = Replace(engnum, "'", "''")
        ' Every Type returns the same 20 columns: No., EngNum, Date, Time, then ' 1' to ' 8' for
        ' EX and '1' to '8' for IN. The leading space keeps the EX names distinct from the IN
        ' names, since a table created by select into cannot hold two columns with the same name.
        Select Case Type
            ' Ranks are selected as stored, with no cast and no isnull. A missing rank therefore
            ' comes back as DBNull and shows as an empty cell, unlike the adjustment ranks of Type
            ' 2.
            Case 1
                ' qrytyp 1 filters by date using dte. Any other value filters the num column by
                ' engnum and ignores dte.
                If qrytyp = 1 Then
                    ' The batch creates the temporary table #datas, reads it back with the second
                    ' select and drops it. #datas belongs to this connection alone, so other clients
                    ' and earlier batches do not clash with it.
                    ' identity(int,1,1) starts the No. column at 1 and steps by 1. Style 111
                    ' renders dbdate as yyyy/mm/dd, so dte must arrive in that exact form with
                    ' zero-padded month and day for the equality to match.
                    query = "select identity(int,1,1) as 'No.',engnum as 'EngNum',CONVERT(varchar(30), dbdate, 111) as 'Date',right(dbdate,8) as 'Time', EXRANK1 as ' 1',EXRANK2 as ' 2',EXRANK3 as ' 3',EXRANK4 as ' 4',EXRANK5 as ' 5',EXRANK6 as ' 6',EXRANK7 as ' 7',EXRANK8 as ' 8',INRANK1 as '1',INRANK2 as '2',INRANK3 as '3',INRANK4 as '4',INRANK5 as '5',INRANK6 as '6',INRANK7 as '7',INRANK8 as '8' into #datas from data where CONVERT(varchar(30), dbdate, 111)='" & dte & "' order by num desc;select * from #datas;drop table #datas;"

                Else
                    ' Here Date comes from left(dbdate,8) instead of style 111, as in all the
                    ' remaining branches.
                    query = "select identity(int,1,1) as 'No.',engnum as 'EngNum',left(dbdate,8) as 'Date',right(dbdate,8) as 'Time', EXRANK1 as ' 1',EXRANK2 as ' 2',EXRANK3 as ' 3',EXRANK4 as ' 4',EXRANK5 as ' 5',EXRANK6 as ' 6',EXRANK7 as ' 7',EXRANK8 as ' 8',INRANK1 as '1',INRANK2 as '2',INRANK3 as '3',INRANK4 as '4',INRANK5 as '5',INRANK6 as '6',INRANK7 as '7',INRANK8 as '8' into #datas from data " & _
                                                        " where num='" & engnum & "' order by num desc;select * from #datas;drop table #datas;"
                End If
            ' ISNULL returns the type of its first argument, so the literal '0' is converted to
            ' each adjustment column's type. A numeric column yields the number 0 and a text
            ' column yields the string 0.
            Case 2
                ' From here on, the date filter still compares the style 111 text of dbdate with
                ' dte, but the shown Date is left(dbdate,8). The displayed date therefore need not
                ' look like the dte that matched it.
                If qrytyp = 1 Then
                    ' isnull turns a missing adjustment into 0, so the grid shows 0 rather than an
                    ' empty cell.
                    query = "select identity(int,1,1) as 'No.',engnum as 'EngNum',left(dbdate,8) as 'Date',right(dbdate,8) as 'Time', isnull(EXADJUSTMENTRANK1,'0') as ' 1',isnull(EXADJUSTMENTRANK2,'0') as ' 2',isnull(EXADJUSTMENTRANK3,'0') as ' 3',isnull(EXADJUSTMENTRANK4,'0') as ' 4',isnull(EXADJUSTMENTRANK5,'0') as ' 5',isnull(EXADJUSTMENTRANK6,'0') as ' 6',isnull(EXADJUSTMENTRANK7,'0') as ' 7',isnull(EXADJUSTMENTRANK8,'0') as ' 8',isnull(INADJUSTMENTRANK1,'0') as '1',isnull(INADJUSTMENTRANK2,'0') as '2',isnull(INADJUSTMENTRANK3,'0') as '3',isnull(INADJUSTMENTRANK4,'0') as '4',isnull(INADJUSTMENTRANK5,'0') as '5',isnull(INADJUSTMENTRANK6,'0') as '6',isnull(INADJUSTMENTRANK7,'0') as '7',isnull(INADJUSTMENTRANK8,'0') as '8' into #datas from data where CONVERT(varchar(30), dbdate, 111)='" & dte & "' order by num desc;select * from #datas;drop table #datas;"
                Else
                    ' Here the engnum argument is compared with the num column, not with the
                    ' engnum column, and dte is not used at all.
                    query = "select identity(int,1,1) as 'No.',engnum as 'EngNum',left(dbdate,8) as 'Date',right(dbdate,8) as 'Time', isnull(EXADJUSTMENTRANK1,'0') as ' 1',isnull(EXADJUSTMENTRANK2,'0') as ' 2',isnull(EXADJUSTMENTRANK3,'0') as ' 3',isnull(EXADJUSTMENTRANK4,'0') as ' 4',isnull(EXADJUSTMENTRANK5,'0') as ' 5',isnull(EXADJUSTMENTRANK6,'0') as ' 6',isnull(EXADJUSTMENTRANK7,'0') as ' 7',isnull(EXADJUSTMENTRANK8,'0') as ' 8',isnull(INADJUSTMENTRANK1,'0') as '1',isnull(INADJUSTMENTRANK2,'0') as '2',isnull(INADJUSTMENTRANK3,'0') as '3',isnull(INADJUSTMENTRANK4,'0') as '4',isnull(INADJUSTMENTRANK5,'0') as '5',isnull(INADJUSTMENTRANK6,'0') as '6',isnull(INADJUSTMENTRANK7,'0') as '7',isnull(INADJUSTMENTRANK8,'0') as '8' into #datas from data" & _
                                                        " where num='" & engnum & "' order by num desc;select * from #datas;drop table #datas;"

                End If
            ' Bore readings are cast but not wrapped in isnull, and a cast of null stays null, so
            ' a missing reading arrives as DBNull rather than 0.
            Case 3
                ' Positions 5 to 8 are the literal ' ', so select into gives those columns a
                ' character type. In the returned table they hold text, while positions 1 to 4
                ' hold decimals.
                If qrytyp = 1 Then
                    ' Bore has four positions per side. Positions 5 to 8 are a single space so the
                    ' column count and names match the eight-position types.
                    query = "select identity(int,1,1) as 'No.',engnum as 'EngNum',left(dbdate,8) as 'Date',right(dbdate,8) as 'Time', cast(exbore1 as decimal(10,3)) as ' 1',cast(exbore2 as decimal(10,3)) as ' 2',cast(exbore3 as decimal(10,3)) as ' 3',cast(exbore4 as decimal(10,3)) as ' 4',' ' as ' 5',' ' as ' 6',' ' as ' 7',' ' as ' 8',cast(inbore1 as decimal(10,3)) as '1',cast(inbore2 as decimal(10,3)) as '2',cast(inbore3 as decimal(10,3)) as '3',cast(inbore4 as decimal(10,3)) as '4',' ' as '5',' ' as '6',' ' as '7',' ' as '8' into #datas from data where CONVERT(varchar(30), dbdate, 111)='" & dte & "' order by num desc;select * from #datas;drop table #datas;"
                Else
                    ' The column list matches the date branch above and only the where clause
                    ' differs, so a column change has to be made in both strings to keep the two
                    ' queries returning the same shape.
                    query = "select identity(int,1,1) as 'No.',engnum as 'EngNum',left(dbdate,8) as 'Date',right(dbdate,8) as 'Time', cast(exbore1 as decimal(10,3)) as ' 1',cast(exbore2 as decimal(10,3)) as ' 2',cast(exbore3 as decimal(10,3)) as ' 3',cast(exbore4 as decimal(10,3)) as ' 4',' ' as ' 5',' ' as ' 6',' ' as ' 7',' ' as ' 8',cast(inbore1 as decimal(10,3)) as '1',cast(inbore2 as decimal(10,3)) as '2',cast(inbore3 as decimal(10,3)) as '3',cast(inbore4 as decimal(10,3)) as '4',' ' as '5',' ' as '6',' ' as '7',' ' as '8' into #datas from data   where num='" & engnum & "' order by num desc;select * from #datas;drop table #datas;"
                End If
            ' Head has all eight positions per side, each a real column cast to decimal(10,3). No
            ' padding columns appear, and all sixteen measurement columns are numeric.
            Case 4
                ' Time is right(dbdate,8), the last eight characters of dbdate read as text, and
                ' every branch of every type takes it the same way.
                If qrytyp = 1 Then
                    ' decimal(10,3) rounds each reading to three decimal places, e.g. 12.3456
                    ' shows as 12.346, and allows at most seven digits before the point.
                    query = "select identity(int,1,1) as 'No.',engnum as 'EngNum',left(dbdate,8) as 'Date',right(dbdate,8) as 'Time', cast(EXHEAD1 as decimal(10,3)) as ' 1',cast(EXHEAD2 as decimal(10,3)) as ' 2',cast(EXHEAD3 as decimal(10,3)) as ' 3',cast(EXHEAD4 as decimal(10,3)) as ' 4',cast(EXHEAD5 as decimal(10,3)) as ' 5',cast(EXHEAD6 as decimal(10,3)) as ' 6',cast(EXHEAD7 as decimal(10,3)) as ' 7',cast(EXHEAD8 as decimal(10,3)) as ' 8',cast(inHEAD1 as decimal(10,3)) as '1',cast(inHEAD2 as decimal(10,3)) as '2',cast(inHEAD3 as decimal(10,3)) as '3',cast(inHEAD4 as decimal(10,3)) as '4',cast(inHEAD5 as decimal(10,3)) as '5',cast(inHEAD6 as decimal(10,3)) as '6',cast(inHEAD7 as decimal(10,3)) as '7',cast(inHEAD8 as decimal(10,3)) as '8' into #datas from data where CONVERT(varchar(30), dbdate, 111)='" & dte & "' order by num desc;select * from #datas;drop table #datas;"
                Else
                    ' As with the other types, this string repeats the column list of the date
                    ' branch and differs only in the filter.
                    query = "select identity(int,1,1) as 'No.',engnum as 'EngNum',left(dbdate,8) as 'Date',right(dbdate,8) as 'Time', cast(EXHEAD1 as decimal(10,3)) as ' 1',cast(EXHEAD2 as decimal(10,3)) as ' 2',cast(EXHEAD3 as decimal(10,3)) as ' 3',cast(EXHEAD4 as decimal(10,3)) as ' 4',cast(EXHEAD5 as decimal(10,3)) as ' 5',cast(EXHEAD6 as decimal(10,3)) as ' 6',cast(EXHEAD7 as decimal(10,3)) as ' 7',cast(EXHEAD8 as decimal(10,3)) as ' 8',cast(inHEAD1 as decimal(10,3)) as '1',cast(inHEAD2 as decimal(10,3)) as '2',cast(inHEAD3 as decimal(10,3)) as '3',cast(inHEAD4 as decimal(10,3)) as '4',cast(inHEAD5 as decimal(10,3)) as '5',cast(inHEAD6 as decimal(10,3)) as '6',cast(inHEAD7 as decimal(10,3)) as '7',cast(inHEAD8 as decimal(10,3)) as '8' into #datas from data " & _
                                                         " where num='" & engnum & "' order by num desc;select * from #datas;drop table #datas;"
                End If
            ' A reading with eight or more digits before the point does not fit decimal(10,3), so
            ' the cast raises an arithmetic overflow error instead of returning the row.
            Case 5
                ' When no record has that date, select into still creates #datas with all 20
                ' columns, so the caller gets a table with the full column set and zero rows.
                If qrytyp = 1 Then
                    query = "select identity(int,1,1) as 'No.',engnum as 'EngNum',left(dbdate,8) as 'Date',right(dbdate,8) as 'Time', cast(EXCBASE1 as decimal(10,3)) as ' 1',cast(EXCBASE2 as decimal(10,3)) as ' 2',cast(EXCBASE3 as decimal(10,3)) as ' 3',cast(EXCBASE4 as decimal(10,3)) as ' 4',cast(EXCBASE5 as decimal(10,3)) as ' 5',cast(EXCBASE6 as decimal(10,3)) as ' 6',cast(EXCBASE7 as decimal(10,3)) as ' 7',cast(EXCBASE8 as decimal(10,3)) as ' 8',cast(inCBASE1 as decimal(10,3)) as '1',cast(inCBASE2 as decimal(10,3)) as '2',cast(inCBASE3 as decimal(10,3)) as '3',cast(inCBASE4 as decimal(10,3)) as '4',cast(inCBASE5 as decimal(10,3)) as '5',cast(inCBASE6 as decimal(10,3)) as '6',cast(inCBASE7 as decimal(10,3)) as '7',cast(inCBASE8 as decimal(10,3)) as '8' into #datas from data where CONVERT(varchar(30), dbdate, 111)='" & dte & "' order by num desc;select * from #datas;drop table #datas;"
                Else
                    ' A num value with no matching record likewise returns the 20 columns and no
                    ' rows.
                    query = "select identity(int,1,1) as 'No.',engnum as 'EngNum',left(dbdate,8) as 'Date',right(dbdate,8) as 'Time', cast(EXCBASE1 as decimal(10,3)) as ' 1',cast(EXCBASE2 as decimal(10,3)) as ' 2',cast(EXCBASE3 as decimal(10,3)) as ' 3',cast(EXCBASE4 as decimal(10,3)) as ' 4',cast(EXCBASE5 as decimal(10,3)) as ' 5',cast(EXCBASE6 as decimal(10,3)) as ' 6',cast(EXCBASE7 as decimal(10,3)) as ' 7',cast(EXCBASE8 as decimal(10,3)) as ' 8',cast(inCBASE1 as decimal(10,3)) as '1',cast(inCBASE2 as decimal(10,3)) as '2',cast(inCBASE3 as decimal(10,3)) as '3',cast(inCBASE4 as decimal(10,3)) as '4',cast(inCBASE5 as decimal(10,3)) as '5',cast(inCBASE6 as decimal(10,3)) as '6',cast(inCBASE7 as decimal(10,3)) as '7',cast(inCBASE8 as decimal(10,3)) as '8' into #datas from data   where num='" & engnum & "' order by num desc;select * from #datas;drop table #datas;"
                End If
            ' Journals reuse the bore layout of four real readings followed by four space columns,
            ' so a screen that reads columns 1 to 4 handles both types alike.
            Case 6
                If qrytyp = 1 Then
                    ' Like bore, journals have four positions per side, and columns 5 to 8 are
                    ' padded with a space.
                    query = "select identity(int,1,1) as 'No.',engnum as 'EngNum',left(dbdate,8) as 'Date',right(dbdate,8) as 'Time', cast(EXJOUR1 as decimal(10,3)) as ' 1',cast(EXJOUR2 as decimal(10,3)) as ' 2',cast(EXJOUR3 as decimal(10,3)) as ' 3',cast(EXJOUR4 as decimal(10,3)) as ' 4',' ' as ' 5',' ' as ' 6',' ' as ' 7',' ' as ' 8',cast(inJOUR1 as decimal(10,3)) as '1',cast(inJOUR2 as decimal(10,3)) as '2',cast(inJOUR3 as decimal(10,3)) as '3',cast(inJOUR4 as decimal(10,3)) as '4',' ' as '5',' ' as '6',' ' as '7',' ' as '8' into #datas from data where CONVERT(varchar(30), dbdate, 111)='" & dte & "' order by num desc;select * from #datas;drop table #datas;"
                Else
                    query = "select identity(int,1,1) as 'No.',engnum as 'EngNum',left(dbdate,8) as 'Date',right(dbdate,8) as 'Time', cast(EXJOUR1 as decimal(10,3)) as ' 1',cast(EXJOUR2 as decimal(10,3)) as ' 2',cast(EXJOUR3 as decimal(10,3)) as ' 3',cast(EXJOUR4 as decimal(10,3)) as ' 4',' ' as ' 5',' ' as ' 6',' ' as ' 7',' ' as ' 8',cast(inJOUR1 as decimal(10,3)) as '1',cast(inJOUR2 as decimal(10,3)) as '2',cast(inJOUR3 as decimal(10,3)) as '3',cast(inJOUR4 as decimal(10,3)) as '4',' ' as '5',' ' as '6',' ' as '7',' ' as '8' into #datas from data  where num='" & engnum & "' order by num desc;select * from #datas;drop table #datas;"
                End If
            ' Cam journal values fill all eight positions per side and are cast to decimal(10,3),
            ' like Types 4 and 5.
            Case 7
                If qrytyp = 1 Then
                    ' Columns carry the names ' 1' to ' 8' and '1' to '8' instead of the source
                    ' names, so the returned table alone does not show which measurement type it
                    ' holds; the caller has to remember the Type it passed.
                    query = "select identity(int,1,1) as 'No.',engnum as 'EngNum',left(dbdate,8) as 'Date',right(dbdate,8) as 'Time', cast(EXCAMJR1 as decimal(10,3)) as ' 1',cast(EXCAMJR2 as decimal(10,3)) as ' 2',cast(EXCAMJR3 as decimal(10,3)) as ' 3',cast(EXCAMJR4 as decimal(10,3)) as ' 4',cast(EXCAMJR5 as decimal(10,3)) as ' 5',cast(EXCAMJR6 as decimal(10,3)) as ' 6',cast(EXCAMJR7 as decimal(10,3)) as ' 7',cast(EXCAMJR8 as decimal(10,3)) as ' 8',cast(inCAMJR1 as decimal(10,3)) as '1',cast(inCAMJR2 as decimal(10,3)) as '2',cast(inCAMJR3 as decimal(10,3)) as '3',cast(inCAMJR4 as decimal(10,3)) as '4',cast(inCAMJR5 as decimal(10,3)) as '5',cast(inCAMJR6 as decimal(10,3)) as '6',cast(inCAMJR7 as decimal(10,3)) as '7',cast(inCAMJR8 as decimal(10,3)) as '8' into #datas from data where CONVERT(varchar(30), dbdate, 111)='" & dte & "' order by num desc;select * from #datas;drop table #datas;"
                Else
                    query = "select identity(int,1,1) as 'No.',engnum as 'EngNum',left(dbdate,8) as 'Date',right(dbdate,8) as 'Time', cast(EXCAMJR1 as decimal(10,3)) as ' 1',cast(EXCAMJR2 as decimal(10,3)) as ' 2',cast(EXCAMJR3 as decimal(10,3)) as ' 3',cast(EXCAMJR4 as decimal(10,3)) as ' 4',cast(EXCAMJR5 as decimal(10,3)) as ' 5',cast(EXCAMJR6 as decimal(10,3)) as ' 6',cast(EXCAMJR7 as decimal(10,3)) as ' 7',cast(EXCAMJR8 as decimal(10,3)) as ' 8',cast(inCAMJR1 as decimal(10,3)) as '1',cast(inCAMJR2 as decimal(10,3)) as '2',cast(inCAMJR3 as decimal(10,3)) as '3',cast(inCAMJR4 as decimal(10,3)) as '4',cast(inCAMJR5 as decimal(10,3)) as '5',cast(inCAMJR6 as decimal(10,3)) as '6',cast(inCAMJR7 as decimal(10,3)) as '7',cast(inCAMJR8 as decimal(10,3)) as '8' into #datas from data  where num='" & engnum & "' order by num desc;select * from #datas;drop table #datas;"
                End If
            ' Offset values follow the same eight-position layout and the same cast.
            Case 8
                If qrytyp = 1 Then
                    ' dte must hold the date alone. A value that also carries a time part never
                    ' equals the style 111 text and gives an empty table.
                    query = "select identity(int,1,1) as 'No.',engnum as 'EngNum',left(dbdate,8) as 'Date',right(dbdate,8) as 'Time', cast(EXOFFSET1 as decimal(10,3)) as ' 1',cast(EXOFFSET2 as decimal(10,3)) as ' 2',cast(EXOFFSET3 as decimal(10,3)) as ' 3',cast(EXOFFSET4 as decimal(10,3)) as ' 4',cast(EXOFFSET5 as decimal(10,3)) as ' 5',cast(EXOFFSET6 as decimal(10,3)) as ' 6',cast(EXOFFSET7 as decimal(10,3)) as ' 7',cast(EXOFFSET8 as decimal(10,3)) as ' 8',cast(inOFFSET1 as decimal(10,3)) as '1',cast(inOFFSET2 as decimal(10,3)) as '2',cast(inOFFSET3 as decimal(10,3)) as '3',cast(inOFFSET4 as decimal(10,3)) as '4',cast(inOFFSET5 as decimal(10,3)) as '5',cast(inOFFSET6 as decimal(10,3)) as '6',cast(inOFFSET7 as decimal(10,3)) as '7',cast(inOFFSET8 as decimal(10,3)) as '8' into #datas from data where CONVERT(varchar(30), dbdate, 111)='" & dte & "' order by num desc;select * from #datas;drop table #datas;"
                Else
                    query = "select identity(int,1,1) as 'No.',engnum as 'EngNum',left(dbdate,8) as 'Date',right(dbdate,8) as 'Time', cast(EXOFFSET1 as decimal(10,3)) as ' 1',cast(EXOFFSET2 as decimal(10,3)) as ' 2',cast(EXOFFSET3 as decimal(10,3)) as ' 3',cast(EXOFFSET4 as decimal(10,3)) as ' 4',cast(EXOFFSET5 as decimal(10,3)) as ' 5',cast(EXOFFSET6 as decimal(10,3)) as ' 6',cast(EXOFFSET7 as decimal(10,3)) as ' 7',cast(EXOFFSET8 as decimal(10,3)) as ' 8',cast(inOFFSET1 as decimal(10,3)) as '1',cast(inOFFSET2 as decimal(10,3)) as '2',cast(inOFFSET3 as decimal(10,3)) as '3',cast(inOFFSET4 as decimal(10,3)) as '4',cast(inOFFSET5 as decimal(10,3)) as '5',cast(inOFFSET6 as decimal(10,3)) as '6',cast(inOFFSET7 as decimal(10,3)) as '7',cast(inOFFSET8 as decimal(10,3)) as '8' into #datas from data where num='" & engnum & "' order by num desc;select * from #datas;drop table #datas;"
                End If
            ' Shim is the only type sorted ascending in both of its branches; every other type
            ' sorts by num descending.
            Case 9
                If qrytyp = 1 Then
                    ' Unlike the other types, this one sorts by num ascending, so the first rows
                    ' hold the lowest num values.
                    query = "select identity(int,1,1) as 'No.',engnum as 'EngNum',left(dbdate,8) as 'Date',right(dbdate,8) as 'Time', cast(EXSHIM1 as decimal(10,3)) as ' 1',cast(EXSHIM2 as decimal(10,3)) as ' 2',cast(EXSHIM3 as decimal(10,3)) as ' 3',cast(EXSHIM4 as decimal(10,3)) as ' 4',cast(EXSHIM5 as decimal(10,3)) as ' 5',cast(EXSHIM6 as decimal(10,3)) as ' 6',cast(EXSHIM7 as decimal(10,3)) as ' 7',cast(EXSHIM8 as decimal(10,3)) as ' 8',cast(inSHIM1 as decimal(10,3)) as '1',cast(inSHIM2 as decimal(10,3)) as '2',cast(inSHIM3 as decimal(10,3)) as '3',cast(inSHIM4 as decimal(10,3)) as '4',cast(inSHIM5 as decimal(10,3)) as '5',cast(inSHIM6 as decimal(10,3)) as '6',cast(inSHIM7 as decimal(10,3)) as '7',cast(inSHIM8 as decimal(10,3)) as '8' into #datas from data where CONVERT(varchar(30), dbdate, 111)='" & dte & "' order by num;select * from #datas;drop table #datas;"
                Else
                    ' The record-number branch of this type also sorts ascending, matching the
                    ' date branch above.
                    query = "select identity(int,1,1) as 'No.',engnum as 'EngNum',left(dbdate,8) as 'Date',right(dbdate,8) as 'Time', cast(EXSHIM1 as decimal(10,3)) as ' 1',cast(EXSHIM2 as decimal(10,3)) as ' 2',cast(EXSHIM3 as decimal(10,3)) as ' 3',cast(EXSHIM4 as decimal(10,3)) as ' 4',cast(EXSHIM5 as decimal(10,3)) as ' 5',cast(EXSHIM6 as decimal(10,3)) as ' 6',cast(EXSHIM7 as decimal(10,3)) as ' 7',cast(EXSHIM8 as decimal(10,3)) as ' 8',cast(inSHIM1 as decimal(10,3)) as '1',cast(inSHIM2 as decimal(10,3)) as '2',cast(inSHIM3 as decimal(10,3)) as '3',cast(inSHIM4 as decimal(10,3)) as '4',cast(inSHIM5 as decimal(10,3)) as '5',cast(inSHIM6 as decimal(10,3)) as '6',cast(inSHIM7 as decimal(10,3)) as '7',cast(inSHIM8 as decimal(10,3)) as '8' into #datas from data where num='" & engnum & "' order by num;select * from #datas;drop table #datas;"
                End If
        End Select
        ' The select into and the drop return no rows of their own, so the only result set the
        ' batch yields is select * from #datas, with the 20 columns named above.
        Return sqlFn.ExecuteQuery(query)
    Catch e As Exception
        ' Throw with no argument rethrows the caught exception with its original stack trace, so
        ' this Catch passes every error to the caller unchanged.
        Throw
    End Try

End Function
#End Region
End Class
