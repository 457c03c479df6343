' Writes one set of lsl, offset and usl values into one of four standard tables:
' tbStandard_MLARecheck, tbStandard_Camshaft, tbStandard_HeadHeight or tbStandard_HeadBore. A
' single function maps a standard-type name to a table and a column prefix, then builds SQL text
' by concatenation. The text is either an UPDATE that copies the values into every numbered
' position of that prefix, or an INSERT that stamps a new row with the server's getdate() and
' fills the EX and IN halves of the group alike. The text goes to sqlFn.ExecuteNonquery, and its
' Integer result is returned unchanged; nothing is stored between calls.
Imports System.Data.SqlClient
Partial Public Class comandatasetprocess

#Region "基準測定結果處理"

    ''' <summary>
    ''' standardType picks the table and columns, and qrytype picks the statement: exactly 1 gives
    ''' an UPDATE, and any other value, such as 0, 2 or -1, gives an INSERT. The same lsl, offset
    ''' and usl go to every position of the chosen group, so per-position limits cannot be set
    ''' through this function. A standardType matching none of the twelve Case labels leaves str
    ''' unassigned, and Nothing is then passed to sqlFn.ExecuteNonquery.
    ''' </summary>
    Public Function UpdateStandardflowprocess(ByVal standardType As String, ByVal qrytype As Integer, ByVal lsl As Double, ByVal offset As Double, ByVal usl As Double) As Integer
        ' Holds the finished SQL statement. Each branch assigns it exactly once and no code after
        ' the Select changes it, so what a branch builds is exactly what is executed.
        Dim str As String
        ' Cases come in EX/IN pairs that share one table. Within a pair the UPDATE branches differ
        ' only in prefix. The INSERT branches are the same text character for character and always
        ' write both halves, so inserting through either member of a pair creates an identical
        ' row.
        Select Case standardType
            ' EXSHIM and INSHIM both target tbStandard_MLARecheck, each with eight numbered
            ' positions of three columns, which makes 24 columns per side.
            Case "EXSHIM"
                ' Only this branch changes existing rows. The Else branch always adds one new row,
                ' so repeated calls with a value other than 1 grow the table by one row per call.
                If qrytype = 1 Then
                    ' The UPDATE has no WHERE clause, so it writes every row of
                    ' tbStandard_MLARecheck, including rows added earlier by the INSERT branch.
                    ' Each Double is joined into the text inside single quotes, and SQL Server
                    ' converts the string to the column type. Example, under a culture that writes
                    ' decimals with a period: lsl -0.01, offset 0.002, usl 0.01 gives
                    ' EXSHIM_LSL1='-0.01',EXSHIM_OFFSET1='0.002', EXSHIM_USL1='0.01', with the
                    ' same pattern through position 8.
                    str = "update tbStandard_MLARecheck set EXSHIM_LSL1='" & lsl & "',EXSHIM_OFFSET1='" & offset & "', EXSHIM_USL1='" & usl & "',EXSHIM_LSL2='" & lsl & "',EXSHIM_OFFSET2='" & offset & "', EXSHIM_USL2='" & usl & "',EXSHIM_LSL3='" & lsl & "',EXSHIM_OFFSET3='" & offset & "', EXSHIM_USL3='" & usl & "',EXSHIM_LSL4='" & lsl & "',EXSHIM_OFFSET4='" & offset & "', EXSHIM_USL4='" & usl & _
               "',EXSHIM_LSL5='" & lsl & "',EXSHIM_OFFSET5='" & offset & "', EXSHIM_USL5='" & usl & "',EXSHIM_LSL6='" & lsl & "',EXSHIM_OFFSET6='" & offset & "', EXSHIM_USL6='" & usl & "',EXSHIM_LSL7='" & lsl & "',EXSHIM_OFFSET7='" & offset & "', EXSHIM_USL7='" & usl & "',EXSHIM_LSL8='" & lsl & "',EXSHIM_OFFSET8='" & offset & "', EXSHIM_USL8='" & usl & "' "
                Else
                    ' The INSERT lists DBDATE plus 48 limit columns, EXSHIM positions 1 to 8 and
                    ' then INSHIM positions 1 to 8. The values follow in the same order: getdate()
                    ' first, then 16 repetitions of lsl, offset, usl. The value list is split
                    ' across two source lines, four sets on the first and twelve on the second.
                    ' Adding or removing a column means keeping both lists the same length and
                    ' order, or SQL Server rejects the statement.
                    str = "INSERT INTO [tbStandard_MLARecheck] ([DBDATE] ,[EXSHIM_LSL1] ,[EXSHIM_OFFSET1] ,[EXSHIM_USL1] ,[EXSHIM_LSL2] ,[EXSHIM_OFFSET2] ,[EXSHIM_USL2] ,[EXSHIM_LSL3] ,[EXSHIM_OFFSET3]  ,[EXSHIM_USL3] ,[EXSHIM_LSL4] ,[EXSHIM_OFFSET4] ,[EXSHIM_USL4],[EXSHIM_LSL5],[EXSHIM_OFFSET5],[EXSHIM_USL5],[EXSHIM_LSL6],[EXSHIM_OFFSET6],[EXSHIM_USL6],[EXSHIM_LSL7],[EXSHIM_OFFSET7],[EXSHIM_USL7],[EXSHIM_LSL8],[EXSHIM_OFFSET8],[EXSHIM_USL8],[INSHIM_LSL1] ,[INSHIM_OFFSET1] ,[INSHIM_USL1] ,[INSHIM_LSL2] ,[INSHIM_OFFSET2] ,[INSHIM_USL2] ,[INSHIM_LSL3] ,[INSHIM_OFFSET3]  ,[INSHIM_USL3] ,[INSHIM_LSL4] ,[INSHIM_OFFSET4] ,[INSHIM_USL4],[INSHIM_LSL5],[INSHIM_OFFSET5],[INSHIM_USL5],[INSHIM_LSL6],[INSHIM_OFFSET6],[INSHIM_USL6],[INSHIM_LSL7],[INSHIM_OFFSET7],[INSHIM_USL7],[INSHIM_LSL8],[INSHIM_OFFSET8],[INSHIM_USL8]) values(getdate(),'" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & _
                             lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "')"
                End If
            ' INSHIM writes the IN half of the tbStandard_MLARecheck columns whose EX half EXSHIM
            ' writes.
            Case "INSHIM"
                If qrytype = 1 Then
                    ' Mirrors the EXSHIM UPDATE with the INSHIM prefix. Because it also has no
                    ' WHERE clause, it overwrites the INSHIM columns on every row and leaves the
                    ' EXSHIM columns as they were.
                    str = "update tbStandard_MLARecheck set INSHIM_LSL1='" & lsl & "',INSHIM_OFFSET1='" & offset & "', INSHIM_USL1='" & usl & "',INSHIM_LSL2='" & lsl & "',INSHIM_OFFSET2='" & offset & "', INSHIM_USL2='" & usl & "',INSHIM_LSL3='" & lsl & "',INSHIM_OFFSET3='" & offset & "', INSHIM_USL3='" & usl & "',INSHIM_LSL4='" & lsl & "',INSHIM_OFFSET4='" & offset & "', INSHIM_USL4='" & usl & _
               "',INSHIM_LSL5='" & lsl & "',INSHIM_OFFSET5='" & offset & "', INSHIM_USL5='" & usl & "',INSHIM_LSL6='" & lsl & "',INSHIM_OFFSET6='" & offset & "', INSHIM_USL6='" & usl & "',INSHIM_LSL7='" & lsl & "',INSHIM_OFFSET7='" & offset & "', INSHIM_USL7='" & usl & "',INSHIM_LSL8='" & lsl & "',INSHIM_OFFSET8='" & offset & "', INSHIM_USL8='" & usl & "' "
                Else
                    ' Identical to the EXSHIM INSERT, so the new row also receives the values in
                    ' all 24 EXSHIM columns, not only in the INSHIM ones this standard type names.
                    str = "INSERT INTO [tbStandard_MLARecheck] ([DBDATE] ,[EXSHIM_LSL1] ,[EXSHIM_OFFSET1] ,[EXSHIM_USL1] ,[EXSHIM_LSL2] ,[EXSHIM_OFFSET2] ,[EXSHIM_USL2] ,[EXSHIM_LSL3] ,[EXSHIM_OFFSET3]  ,[EXSHIM_USL3] ,[EXSHIM_LSL4] ,[EXSHIM_OFFSET4] ,[EXSHIM_USL4],[EXSHIM_LSL5],[EXSHIM_OFFSET5],[EXSHIM_USL5],[EXSHIM_LSL6],[EXSHIM_OFFSET6],[EXSHIM_USL6],[EXSHIM_LSL7],[EXSHIM_OFFSET7],[EXSHIM_USL7],[EXSHIM_LSL8],[EXSHIM_OFFSET8],[EXSHIM_USL8],[INSHIM_LSL1] ,[INSHIM_OFFSET1] ,[INSHIM_USL1] ,[INSHIM_LSL2] ,[INSHIM_OFFSET2] ,[INSHIM_USL2] ,[INSHIM_LSL3] ,[INSHIM_OFFSET3]  ,[INSHIM_USL3] ,[INSHIM_LSL4] ,[INSHIM_OFFSET4] ,[INSHIM_USL4],[INSHIM_LSL5],[INSHIM_OFFSET5],[INSHIM_USL5],[INSHIM_LSL6],[INSHIM_OFFSET6],[INSHIM_USL6],[INSHIM_LSL7],[INSHIM_OFFSET7],[INSHIM_USL7],[INSHIM_LSL8],[INSHIM_OFFSET8],[INSHIM_USL8]) values(getdate(),'" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & _
                             lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "')"
                End If
            ' EXCAMJOURNAL uses the EXCAMJR prefix in tbStandard_Camshaft. This function shares
            ' that table among three column groups: CAMJR and CBASE with eight positions each, and
            ' JOUR with four.
            Case "EXCAMJOURNAL"
                If qrytype = 1 Then
                    ' Writes EXCAMJR positions 1 to 8 on every camshaft row; the CBASE and JOUR
                    ' columns of those rows are not touched.
                    str = "update tbStandard_Camshaft set EXCAMJR_LSL1='" & lsl & "',EXCAMJR_OFFSET1='" & offset & "', EXCAMJR_USL1='" & usl & "',EXCAMJR_LSL2='" & lsl & "',EXCAMJR_OFFSET2='" & offset & "', EXCAMJR_USL2='" & usl & "',EXCAMJR_LSL3='" & lsl & "',EXCAMJR_OFFSET3='" & offset & "', EXCAMJR_USL3='" & usl & "',EXCAMJR_LSL4='" & lsl & "',EXCAMJR_OFFSET4='" & offset & "', EXCAMJR_USL4='" & usl & _
               "',EXCAMJR_LSL5='" & lsl & "',EXCAMJR_OFFSET5='" & offset & "', EXCAMJR_USL5='" & usl & "',EXCAMJR_LSL6='" & lsl & "',EXCAMJR_OFFSET6='" & offset & "', EXCAMJR_USL6='" & usl & "',EXCAMJR_LSL7='" & lsl & "',EXCAMJR_OFFSET7='" & offset & "', EXCAMJR_USL7='" & usl & "',EXCAMJR_LSL8='" & lsl & "',EXCAMJR_OFFSET8='" & offset & "', EXCAMJR_USL8='" & usl & "' "
                Else
                    ' Supplies only DBDATE and the CAMJR columns, so this statement gives the new
                    ' camshaft row no value for any CBASE or JOUR column, and whatever the table
                    ' defines for those columns applies. A later UPDATE for another camshaft group
                    ' has no WHERE clause and will fill them in on this row too.
                    str = "INSERT INTO [tbStandard_Camshaft] ([DBDATE] ,[EXCAMJR_LSL1] ,[EXCAMJR_OFFSET1] ,[EXCAMJR_USL1] ,[EXCAMJR_LSL2] ,[EXCAMJR_OFFSET2] ,[EXCAMJR_USL2] ,[EXCAMJR_LSL3] ,[EXCAMJR_OFFSET3]  ,[EXCAMJR_USL3] ,[EXCAMJR_LSL4] ,[EXCAMJR_OFFSET4] ,[EXCAMJR_USL4],[EXCAMJR_LSL5],[EXCAMJR_OFFSET5],[EXCAMJR_USL5],[EXCAMJR_LSL6],[EXCAMJR_OFFSET6],[EXCAMJR_USL6],[EXCAMJR_LSL7],[EXCAMJR_OFFSET7],[EXCAMJR_USL7],[EXCAMJR_LSL8],[EXCAMJR_OFFSET8],[EXCAMJR_USL8],[INCAMJR_LSL1] ,[INCAMJR_OFFSET1] ,[INCAMJR_USL1] ,[INCAMJR_LSL2] ,[INCAMJR_OFFSET2] ,[INCAMJR_USL2] ,[INCAMJR_LSL3] ,[INCAMJR_OFFSET3]  ,[INCAMJR_USL3] ,[INCAMJR_LSL4] ,[INCAMJR_OFFSET4] ,[INCAMJR_USL4],[INCAMJR_LSL5],[INCAMJR_OFFSET5],[INCAMJR_USL5],[INCAMJR_LSL6],[INCAMJR_OFFSET6],[INCAMJR_USL6],[INCAMJR_LSL7],[INCAMJR_OFFSET7],[INCAMJR_USL7],[INCAMJR_LSL8],[INCAMJR_OFFSET8],[INCAMJR_USL8]) values(getdate(),'" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & _
                             lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "')"
                End If
            ' INCAMJOURNAL pairs with EXCAMJOURNAL and writes the INCAMJR columns of
            ' tbStandard_Camshaft.
            Case "INCAMJOURNAL"
                If qrytype = 1 Then
                    ' Sets INCAMJR positions 1 to 8 to the same values on every row. With lsl
                    ' 9.97, offset 0, usl 10.03, each of the 24 assignments reads like
                    ' INCAMJR_LSL1='9.97'.
                    str = "update tbStandard_Camshaft set INCAMJR_LSL1='" & lsl & "',INCAMJR_OFFSET1='" & offset & "', INCAMJR_USL1='" & usl & "',INCAMJR_LSL2='" & lsl & "',INCAMJR_OFFSET2='" & offset & "', INCAMJR_USL2='" & usl & "',INCAMJR_LSL3='" & lsl & "',INCAMJR_OFFSET3='" & offset & "', INCAMJR_USL3='" & usl & "',INCAMJR_LSL4='" & lsl & "',INCAMJR_OFFSET4='" & offset & "', INCAMJR_USL4='" & usl & _
               "',INCAMJR_LSL5='" & lsl & "',INCAMJR_OFFSET5='" & offset & "', INCAMJR_USL5='" & usl & "',INCAMJR_LSL6='" & lsl & "',INCAMJR_OFFSET6='" & offset & "', INCAMJR_USL6='" & usl & "',INCAMJR_LSL7='" & lsl & "',INCAMJR_OFFSET7='" & offset & "', INCAMJR_USL7='" & usl & "',INCAMJR_LSL8='" & lsl & "',INCAMJR_OFFSET8='" & offset & "', INCAMJR_USL8='" & usl & "' "
                Else
                    ' Same statement as the EXCAMJOURNAL INSERT, so the EXCAMJR columns of the new
                    ' row are set to these values as well.
                    str = "INSERT INTO [tbStandard_Camshaft] ([DBDATE] ,[EXCAMJR_LSL1] ,[EXCAMJR_OFFSET1] ,[EXCAMJR_USL1] ,[EXCAMJR_LSL2] ,[EXCAMJR_OFFSET2] ,[EXCAMJR_USL2] ,[EXCAMJR_LSL3] ,[EXCAMJR_OFFSET3]  ,[EXCAMJR_USL3] ,[EXCAMJR_LSL4] ,[EXCAMJR_OFFSET4] ,[EXCAMJR_USL4],[EXCAMJR_LSL5],[EXCAMJR_OFFSET5],[EXCAMJR_USL5],[EXCAMJR_LSL6],[EXCAMJR_OFFSET6],[EXCAMJR_USL6],[EXCAMJR_LSL7],[EXCAMJR_OFFSET7],[EXCAMJR_USL7],[EXCAMJR_LSL8],[EXCAMJR_OFFSET8],[EXCAMJR_USL8],[INCAMJR_LSL1] ,[INCAMJR_OFFSET1] ,[INCAMJR_USL1] ,[INCAMJR_LSL2] ,[INCAMJR_OFFSET2] ,[INCAMJR_USL2] ,[INCAMJR_LSL3] ,[INCAMJR_OFFSET3]  ,[INCAMJR_USL3] ,[INCAMJR_LSL4] ,[INCAMJR_OFFSET4] ,[INCAMJR_USL4],[INCAMJR_LSL5],[INCAMJR_OFFSET5],[INCAMJR_USL5],[INCAMJR_LSL6],[INCAMJR_OFFSET6],[INCAMJR_USL6],[INCAMJR_LSL7],[INCAMJR_OFFSET7],[INCAMJR_USL7],[INCAMJR_LSL8],[INCAMJR_OFFSET8],[INCAMJR_USL8]) values(getdate(),'" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & _
                             lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "')"
                End If
            ' EXCAMBASE and INCAMBASE write columns with the CBASE prefix (EXCBASE, INCBASE), not
            ' a prefix spelled like the case label; keep this mapping in mind when adding columns.
            Case "EXCAMBASE"
                If qrytype = 1 Then
                    ' Writes EXCBASE positions 1 to 8 across all camshaft rows, including rows
                    ' created by a CAMJR or JOUR insert that hold no CBASE values of their own
                    ' yet.
                    str = "update tbStandard_Camshaft set EXCBASE_LSL1='" & lsl & "',EXCBASE_OFFSET1='" & offset & "', EXCBASE_USL1='" & usl & "',EXCBASE_LSL2='" & lsl & "',EXCBASE_OFFSET2='" & offset & "', EXCBASE_USL2='" & usl & "',EXCBASE_LSL3='" & lsl & "',EXCBASE_OFFSET3='" & offset & "', EXCBASE_USL3='" & usl & "',EXCBASE_LSL4='" & lsl & "',EXCBASE_OFFSET4='" & offset & "', EXCBASE_USL4='" & usl & _
               "',EXCBASE_LSL5='" & lsl & "',EXCBASE_OFFSET5='" & offset & "', EXCBASE_USL5='" & usl & "',EXCBASE_LSL6='" & lsl & "',EXCBASE_OFFSET6='" & offset & "', EXCBASE_USL6='" & usl & "',EXCBASE_LSL7='" & lsl & "',EXCBASE_OFFSET7='" & offset & "', EXCBASE_USL7='" & usl & "',EXCBASE_LSL8='" & lsl & "',EXCBASE_OFFSET8='" & offset & "', EXCBASE_USL8='" & usl & "' "
                Else
                    ' Fills DBDATE and the 48 CBASE columns only; this statement gives the row's
                    ' CAMJR and JOUR columns nothing.
                    str = "INSERT INTO [tbStandard_Camshaft] ([DBDATE] ,[EXCBASE_LSL1] ,[EXCBASE_OFFSET1] ,[EXCBASE_USL1] ,[EXCBASE_LSL2] ,[EXCBASE_OFFSET2] ,[EXCBASE_USL2] ,[EXCBASE_LSL3] ,[EXCBASE_OFFSET3]  ,[EXCBASE_USL3] ,[EXCBASE_LSL4] ,[EXCBASE_OFFSET4] ,[EXCBASE_USL4],[EXCBASE_LSL5],[EXCBASE_OFFSET5],[EXCBASE_USL5],[EXCBASE_LSL6],[EXCBASE_OFFSET6],[EXCBASE_USL6],[EXCBASE_LSL7],[EXCBASE_OFFSET7],[EXCBASE_USL7],[EXCBASE_LSL8],[EXCBASE_OFFSET8],[EXCBASE_USL8],[INCBASE_LSL1] ,[INCBASE_OFFSET1] ,[INCBASE_USL1] ,[INCBASE_LSL2] ,[INCBASE_OFFSET2] ,[INCBASE_USL2] ,[INCBASE_LSL3] ,[INCBASE_OFFSET3]  ,[INCBASE_USL3] ,[INCBASE_LSL4] ,[INCBASE_OFFSET4] ,[INCBASE_USL4],[INCBASE_LSL5],[INCBASE_OFFSET5],[INCBASE_USL5],[INCBASE_LSL6],[INCBASE_OFFSET6],[INCBASE_USL6],[INCBASE_LSL7],[INCBASE_OFFSET7],[INCBASE_USL7],[INCBASE_LSL8],[INCBASE_OFFSET8],[INCBASE_USL8]) values(getdate(),'" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & _
                             lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "')"
                End If
            ' INCAMBASE is the IN side of the CBASE group in tbStandard_Camshaft.
            Case "INCAMBASE"
                If qrytype = 1 Then
                    ' Updates INCBASE positions 1 to 8 on every row and leaves EXCBASE values in
                    ' place. The two sides can hold different values only through these UPDATE
                    ' branches.
                    str = "update tbStandard_Camshaft set INCBASE_LSL1='" & lsl & "',INCBASE_OFFSET1='" & offset & "', INCBASE_USL1='" & usl & "',INCBASE_LSL2='" & lsl & "',INCBASE_OFFSET2='" & offset & "', INCBASE_USL2='" & usl & "',INCBASE_LSL3='" & lsl & "',INCBASE_OFFSET3='" & offset & "', INCBASE_USL3='" & usl & "',INCBASE_LSL4='" & lsl & "',INCBASE_OFFSET4='" & offset & "', INCBASE_USL4='" & usl & _
               "',INCBASE_LSL5='" & lsl & "',INCBASE_OFFSET5='" & offset & "', INCBASE_USL5='" & usl & "',INCBASE_LSL6='" & lsl & "',INCBASE_OFFSET6='" & offset & "', INCBASE_USL6='" & usl & "',INCBASE_LSL7='" & lsl & "',INCBASE_OFFSET7='" & offset & "', INCBASE_USL7='" & usl & "',INCBASE_LSL8='" & lsl & "',INCBASE_OFFSET8='" & offset & "', INCBASE_USL8='" & usl & "' "
                Else
                    ' Same text as the EXCAMBASE INSERT; the resulting row has equal EX and IN
                    ' CBASE limits until one side is updated.
                    str = "INSERT INTO [tbStandard_Camshaft] ([DBDATE] ,[EXCBASE_LSL1] ,[EXCBASE_OFFSET1] ,[EXCBASE_USL1] ,[EXCBASE_LSL2] ,[EXCBASE_OFFSET2] ,[EXCBASE_USL2] ,[EXCBASE_LSL3] ,[EXCBASE_OFFSET3]  ,[EXCBASE_USL3] ,[EXCBASE_LSL4] ,[EXCBASE_OFFSET4] ,[EXCBASE_USL4],[EXCBASE_LSL5],[EXCBASE_OFFSET5],[EXCBASE_USL5],[EXCBASE_LSL6],[EXCBASE_OFFSET6],[EXCBASE_USL6],[EXCBASE_LSL7],[EXCBASE_OFFSET7],[EXCBASE_USL7],[EXCBASE_LSL8],[EXCBASE_OFFSET8],[EXCBASE_USL8],[INCBASE_LSL1] ,[INCBASE_OFFSET1] ,[INCBASE_USL1] ,[INCBASE_LSL2] ,[INCBASE_OFFSET2] ,[INCBASE_USL2] ,[INCBASE_LSL3] ,[INCBASE_OFFSET3]  ,[INCBASE_USL3] ,[INCBASE_LSL4] ,[INCBASE_OFFSET4] ,[INCBASE_USL4],[INCBASE_LSL5],[INCBASE_OFFSET5],[INCBASE_USL5],[INCBASE_LSL6],[INCBASE_OFFSET6],[INCBASE_USL6],[INCBASE_LSL7],[INCBASE_OFFSET7],[INCBASE_USL7],[INCBASE_LSL8],[INCBASE_OFFSET8],[INCBASE_USL8]) values(getdate(),'" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & _
                             lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "')"
                End If
            ' EXJOURNAL uses the EXJOUR prefix, which has only four positions, unlike the eight of
            ' CAMJR and CBASE in the same table.
            Case "EXJOURNAL"
                If qrytype = 1 Then
                    ' Makes twelve assignments, EXJOUR positions 1 to 4, applied to every camshaft
                    ' row. The string ends with the closing quote of the last value and no
                    ' trailing space, which makes no difference to SQL Server.
                    str = "update tbStandard_Camshaft set EXJOUR_LSL1='" & lsl & "',EXJOUR_OFFSET1='" & offset & "', EXJOUR_USL1='" & usl & "',EXJOUR_LSL2='" & lsl & "',EXJOUR_OFFSET2='" & offset & "', EXJOUR_USL2='" & usl & "',EXJOUR_LSL3='" & lsl & "',EXJOUR_OFFSET3='" & offset & "', EXJOUR_USL3='" & usl & "',EXJOUR_LSL4='" & lsl & "',EXJOUR_OFFSET4='" & offset & "', EXJOUR_USL4='" & usl & "'"
                Else
                    ' Inserts DBDATE plus 24 columns, EXJOUR 1 to 4 and then INJOUR 1 to 4. These
                    ' are matched by getdate() and eight lsl, offset, usl sets, split four and
                    ' four across the two source lines. The camshaft CAMJR and CBASE columns are
                    ' left out of this row.
                    str = "INSERT INTO [tbStandard_Camshaft] ([DBDATE] ,[EXJOUR_LSL1] ,[EXJOUR_OFFSET1] ,[EXJOUR_USL1] ,[EXJOUR_LSL2] ,[EXJOUR_OFFSET2] ,[EXJOUR_USL2] ,[EXJOUR_LSL3] ,[EXJOUR_OFFSET3]  ,[EXJOUR_USL3] ,[EXJOUR_LSL4] ,[EXJOUR_OFFSET4] ,[EXJOUR_USL4],[INJOUR_LSL1] ,[INJOUR_OFFSET1] ,[INJOUR_USL1] ,[INJOUR_LSL2] ,[INJOUR_OFFSET2] ,[INJOUR_USL2] ,[INJOUR_LSL3] ,[INJOUR_OFFSET3]  ,[INJOUR_USL3] ,[INJOUR_LSL4] ,[INJOUR_OFFSET4] ,[INJOUR_USL4]) values(getdate(),'" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & _
                             lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "')"
                End If
            ' INJOURNAL targets the INJOUR columns, the IN half of the four-position JOUR group.
            Case "INJOURNAL"
                If qrytype = 1 Then
                    ' Overwrites INJOUR positions 1 to 4 on all rows of tbStandard_Camshaft;
                    ' EXJOUR stays unchanged.
                    str = "update tbStandard_Camshaft set INJOUR_LSL1='" & lsl & "',INJOUR_OFFSET1='" & offset & "', INJOUR_USL1='" & usl & "',INJOUR_LSL2='" & lsl & "',INJOUR_OFFSET2='" & offset & "', INJOUR_USL2='" & usl & "',INJOUR_LSL3='" & lsl & "',INJOUR_OFFSET3='" & offset & "', INJOUR_USL3='" & usl & "',INJOUR_LSL4='" & lsl & "',INJOUR_OFFSET4='" & offset & "', INJOUR_USL4='" & usl & "'"
                Else
                    ' Identical to the EXJOURNAL INSERT, so EXJOUR 1 to 4 in the new row carry the
                    ' same values as INJOUR.
                    str = "INSERT INTO [tbStandard_Camshaft] ([DBDATE] ,[EXJOUR_LSL1] ,[EXJOUR_OFFSET1] ,[EXJOUR_USL1] ,[EXJOUR_LSL2] ,[EXJOUR_OFFSET2] ,[EXJOUR_USL2] ,[EXJOUR_LSL3] ,[EXJOUR_OFFSET3]  ,[EXJOUR_USL3] ,[EXJOUR_LSL4] ,[EXJOUR_OFFSET4] ,[EXJOUR_USL4],[INJOUR_LSL1] ,[INJOUR_OFFSET1] ,[INJOUR_USL1] ,[INJOUR_LSL2] ,[INJOUR_OFFSET2] ,[INJOUR_USL2] ,[INJOUR_LSL3] ,[INJOUR_OFFSET3]  ,[INJOUR_USL3] ,[INJOUR_LSL4] ,[INJOUR_OFFSET4] ,[INJOUR_USL4]) values(getdate(),'" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & _
                             lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "')"
                End If
            ' EXHEADHEIGHT and INHEADHEIGHT use tbStandard_HeadHeight, where the only columns
            ' named by this code are DBDATE and the EXHEAD and INHEAD groups of eight positions.
            Case "EXHEADHEIGHT"
                If qrytype = 1 Then
                    ' Sets EXHEAD positions 1 to 8 on every row of tbStandard_HeadHeight to one
                    ' set of values. With lsl 0.1, offset 0.05, usl 0.2, EXHEAD_OFFSET8 becomes
                    ' '0.05' just like EXHEAD_OFFSET1.
                    str = "update tbStandard_HeadHeight set EXHEAD_LSL1='" & lsl & "',EXHEAD_OFFSET1='" & offset & "', EXHEAD_USL1='" & usl & "',EXHEAD_LSL2='" & lsl & "',EXHEAD_OFFSET2='" & offset & "', EXHEAD_USL2='" & usl & "',EXHEAD_LSL3='" & lsl & "',EXHEAD_OFFSET3='" & offset & "', EXHEAD_USL3='" & usl & "',EXHEAD_LSL4='" & lsl & "',EXHEAD_OFFSET4='" & offset & "', EXHEAD_USL4='" & usl & _
               "',EXHEAD_LSL5='" & lsl & "',EXHEAD_OFFSET5='" & offset & "', EXHEAD_USL5='" & usl & "',EXHEAD_LSL6='" & lsl & "',EXHEAD_OFFSET6='" & offset & "', EXHEAD_USL6='" & usl & "',EXHEAD_LSL7='" & lsl & "',EXHEAD_OFFSET7='" & offset & "', EXHEAD_USL7='" & usl & "',EXHEAD_LSL8='" & lsl & "',EXHEAD_OFFSET8='" & offset & "', EXHEAD_USL8='" & usl & "' "
                Else
                    ' Fills every HeadHeight column this code refers to, DBDATE plus 48 HEAD
                    ' columns, so a new row starts with identical limits on both sides.
                    str = "INSERT INTO [tbStandard_HeadHeight] ([DBDATE] ,[EXHEAD_LSL1] ,[EXHEAD_OFFSET1] ,[EXHEAD_USL1] ,[EXHEAD_LSL2] ,[EXHEAD_OFFSET2] ,[EXHEAD_USL2] ,[EXHEAD_LSL3] ,[EXHEAD_OFFSET3]  ,[EXHEAD_USL3] ,[EXHEAD_LSL4] ,[EXHEAD_OFFSET4] ,[EXHEAD_USL4],[EXHEAD_LSL5],[EXHEAD_OFFSET5],[EXHEAD_USL5],[EXHEAD_LSL6],[EXHEAD_OFFSET6],[EXHEAD_USL6],[EXHEAD_LSL7],[EXHEAD_OFFSET7],[EXHEAD_USL7],[EXHEAD_LSL8],[EXHEAD_OFFSET8],[EXHEAD_USL8],[INHEAD_LSL1] ,[INHEAD_OFFSET1] ,[INHEAD_USL1] ,[INHEAD_LSL2] ,[INHEAD_OFFSET2] ,[INHEAD_USL2] ,[INHEAD_LSL3] ,[INHEAD_OFFSET3]  ,[INHEAD_USL3] ,[INHEAD_LSL4] ,[INHEAD_OFFSET4] ,[INHEAD_USL4],[INHEAD_LSL5],[INHEAD_OFFSET5],[INHEAD_USL5],[INHEAD_LSL6],[INHEAD_OFFSET6],[INHEAD_USL6],[INHEAD_LSL7],[INHEAD_OFFSET7],[INHEAD_USL7],[INHEAD_LSL8],[INHEAD_OFFSET8],[INHEAD_USL8]) values(getdate(),'" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & _
                             lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "')"
                End If
            ' INHEADHEIGHT is the IN side of the same HEAD group.
            Case "INHEADHEIGHT"
                If qrytype = 1 Then
                    ' Updates INHEAD 1 to 8 on all rows. This is the only way in this function to
                    ' give the IN side limits that differ from EXHEAD.
                    str = "update tbStandard_HeadHeight set INHEAD_LSL1='" & lsl & "',INHEAD_OFFSET1='" & offset & "', INHEAD_USL1='" & usl & "',INHEAD_LSL2='" & lsl & "',INHEAD_OFFSET2='" & offset & "', INHEAD_USL2='" & usl & "',INHEAD_LSL3='" & lsl & "',INHEAD_OFFSET3='" & offset & "', INHEAD_USL3='" & usl & "',INHEAD_LSL4='" & lsl & "',INHEAD_OFFSET4='" & offset & "', INHEAD_USL4='" & usl & _
               "',INHEAD_LSL5='" & lsl & "',INHEAD_OFFSET5='" & offset & "', INHEAD_USL5='" & usl & "',INHEAD_LSL6='" & lsl & "',INHEAD_OFFSET6='" & offset & "', INHEAD_USL6='" & usl & "',INHEAD_LSL7='" & lsl & "',INHEAD_OFFSET7='" & offset & "', INHEAD_USL7='" & usl & "',INHEAD_LSL8='" & lsl & "',INHEAD_OFFSET8='" & offset & "', INHEAD_USL8='" & usl & "' "
                Else
                    ' Same statement as the EXHEADHEIGHT INSERT; calling either with a qrytype
                    ' other than 1 adds the same kind of row.
                    str = "INSERT INTO [tbStandard_HeadHeight] ([DBDATE] ,[EXHEAD_LSL1] ,[EXHEAD_OFFSET1] ,[EXHEAD_USL1] ,[EXHEAD_LSL2] ,[EXHEAD_OFFSET2] ,[EXHEAD_USL2] ,[EXHEAD_LSL3] ,[EXHEAD_OFFSET3]  ,[EXHEAD_USL3] ,[EXHEAD_LSL4] ,[EXHEAD_OFFSET4] ,[EXHEAD_USL4],[EXHEAD_LSL5],[EXHEAD_OFFSET5],[EXHEAD_USL5],[EXHEAD_LSL6],[EXHEAD_OFFSET6],[EXHEAD_USL6],[EXHEAD_LSL7],[EXHEAD_OFFSET7],[EXHEAD_USL7],[EXHEAD_LSL8],[EXHEAD_OFFSET8],[EXHEAD_USL8],[INHEAD_LSL1] ,[INHEAD_OFFSET1] ,[INHEAD_USL1] ,[INHEAD_LSL2] ,[INHEAD_OFFSET2] ,[INHEAD_USL2] ,[INHEAD_LSL3] ,[INHEAD_OFFSET3]  ,[INHEAD_USL3] ,[INHEAD_LSL4] ,[INHEAD_OFFSET4] ,[INHEAD_USL4],[INHEAD_LSL5],[INHEAD_OFFSET5],[INHEAD_USL5],[INHEAD_LSL6],[INHEAD_OFFSET6],[INHEAD_USL6],[INHEAD_LSL7],[INHEAD_OFFSET7],[INHEAD_USL7],[INHEAD_LSL8],[INHEAD_OFFSET8],[INHEAD_USL8]) values(getdate(),'" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & _
                             lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "')"
                End If
            ' EXHEADBORE and INHEADBORE use tbStandard_HeadBore, with the BORE prefix and four
            ' positions per side.
            Case "EXHEADBORE"
                If qrytype = 1 Then
                    ' Writes EXBORE positions 1 to 4 on every row of tbStandard_HeadBore, twelve
                    ' assignments in all.
                    str = "update tbStandard_HeadBore set EXBORE_LSL1='" & lsl & "',EXBORE_OFFSET1='" & offset & "', EXBORE_USL1='" & usl & "',EXBORE_LSL2='" & lsl & "',EXBORE_OFFSET2='" & offset & "', EXBORE_USL2='" & usl & "',EXBORE_LSL3='" & lsl & "',EXBORE_OFFSET3='" & offset & "', EXBORE_USL3='" & usl & "',EXBORE_LSL4='" & lsl & "',EXBORE_OFFSET4='" & offset & "', EXBORE_USL4='" & usl & "'"
                Else
                    ' Inserts DBDATE and 24 BORE columns, EXBORE 1 to 4 followed by INBORE 1 to 4,
                    ' with eight value sets in the same order. This fills every HeadBore column
                    ' the code refers to.
                    str = "INSERT INTO [tbStandard_HeadBore] ([DBDATE] ,[EXBORE_LSL1] ,[EXBORE_OFFSET1] ,[EXBORE_USL1] ,[EXBORE_LSL2] ,[EXBORE_OFFSET2] ,[EXBORE_USL2] ,[EXBORE_LSL3] ,[EXBORE_OFFSET3]  ,[EXBORE_USL3] ,[EXBORE_LSL4] ,[EXBORE_OFFSET4] ,[EXBORE_USL4],[INBORE_LSL1] ,[INBORE_OFFSET1] ,[INBORE_USL1] ,[INBORE_LSL2] ,[INBORE_OFFSET2] ,[INBORE_USL2] ,[INBORE_LSL3] ,[INBORE_OFFSET3]  ,[INBORE_USL3] ,[INBORE_LSL4] ,[INBORE_OFFSET4] ,[INBORE_USL4]) values(getdate(),'" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & _
                             lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "')"
                End If
            ' INHEADBORE is the IN side of the four-position BORE group.
            Case "INHEADBORE"
                If qrytype = 1 Then
                    ' Overwrites INBORE 1 to 4 on all HeadBore rows and leaves EXBORE as it is.
                    str = "update tbStandard_HeadBore set INBORE_LSL1='" & lsl & "',INBORE_OFFSET1='" & offset & "', INBORE_USL1='" & usl & "',INBORE_LSL2='" & lsl & "',INBORE_OFFSET2='" & offset & "', INBORE_USL2='" & usl & "',INBORE_LSL3='" & lsl & "',INBORE_OFFSET3='" & offset & "', INBORE_USL3='" & usl & "',INBORE_LSL4='" & lsl & "',INBORE_OFFSET4='" & offset & "', INBORE_USL4='" & usl & "'"
                Else
                    ' Identical to the EXHEADBORE INSERT, giving the new row these values on both
                    ' the EX and IN sides.
                    str = "INSERT INTO [tbStandard_HeadBore] ([DBDATE] ,[EXBORE_LSL1] ,[EXBORE_OFFSET1] ,[EXBORE_USL1] ,[EXBORE_LSL2] ,[EXBORE_OFFSET2] ,[EXBORE_USL2] ,[EXBORE_LSL3] ,[EXBORE_OFFSET3]  ,[EXBORE_USL3] ,[EXBORE_LSL4] ,[EXBORE_OFFSET4] ,[EXBORE_USL4],[INBORE_LSL1] ,[INBORE_OFFSET1] ,[INBORE_USL1] ,[INBORE_LSL2] ,[INBORE_OFFSET2] ,[INBORE_USL2] ,[INBORE_LSL3] ,[INBORE_OFFSET3]  ,[INBORE_USL3] ,[INBORE_LSL4] ,[INBORE_OFFSET4] ,[INBORE_USL4]) values(getdate(),'" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & _
                             lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "','" & lsl & "','" & offset & "','" & usl & "')"
                End If
        End Select

        ' Hands the finished text to sqlFn.ExecuteNonquery and returns its Integer as this
        ' function's result. No handling is added around the call, so callers see whatever it
        ' returns or throws.
        Return sqlFn.ExecuteNonquery(str)
    End Function

#End Region

End Class
