Imports Xunit

' comandatasetflow's calls, as the screens make them, on the tests' database.
Public Class DataFlowTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own comandatasetflow.
    ''' </summary>
    Private ReadOnly Flow As New comandatasetflow
    Private Shared ReadOnly Day As New DateTime(2030, 3, 4, 9, 15, 0)
    ''' <summary>
    ''' The flag is Shared, so it outlives the per-test instances and the work table is created once
    ''' per test run.
    ''' </summary>
    Private Shared OtherClientsTable As Boolean

    Public Sub New()
        ' This starts the database stub once and writes the settings file before any Flow call
        ' reads it.
        UseServer()
        ' Another client's work table named datas, as its batch holds it, is no hindrance.
        If Not OtherClientsTable Then Run("create table datas (x int)")
        OtherClientsTable = True
    End Sub

    <Fact>
    Public Sub EngNumGivesTheNewestRecordAndTheOpenRankChecks()
        ' AddRecord returns max(num), so Num is the newest record and must come back as row 0 of
        ' fillengNumFlow.
        Dim Num As Integer = AddRecord("D1", Day, "EXRANK1", "A")
        ' Statuses "y", "Y" and "N" show that both cases of y count as open and N does not.
        Run("insert into tblRankCheck (num, EngNo, Status) values (?, ?, ?)", Num, "D1-y", "y")
        Run("insert into tblRankCheck (num, EngNo, Status) values (?, ?, ?)", Num, "D1-Y", "Y")
        Run("insert into tblRankCheck (num, EngNo, Status) values (?, ?, ?)", Num, "D1-N", "N")
        Dim Ds As DataSet = Flow.fillengNumFlow()
        Assert.Equal(Num, Ds.Tables(0).Rows(0)("num"))
        Assert.Equal("D1", Ds.Tables(0).Rows(0)("engnum"))
        Dim Open As List(Of String) = Ds.Tables(1).Rows.Cast(Of DataRow).Select(Function(R) CStr(R("EngNo"))).ToList()
        Assert.Contains("D1-y", Open)
        Assert.Contains("D1-Y", Open)
        Assert.DoesNotContain("D1-N", Open)
    End Sub

    <Fact>
    Public Sub RankDetailGivesExhaustThenIntakeRanksWithMissingGradesAsZero()
        Dim Num As Integer = AddRecord("D2", Day, "EXRANK1", "B")
        Run("update data set INADJUSTMENTRANK8 = ? where num = ?", "C", Num)
        Dim Ds As DataSet = Flow.fillRankDetailDataset(CStr(Num))
        ' The first table holds the 18 exhaust rank columns. A grade that was never set reads as
        ' the string "0", not null.
        Assert.Equal(18, Ds.Tables(0).Columns.Count)
        Assert.Equal("B", Ds.Tables(0).Rows(0)("EXRANK1"))
        Assert.Equal("0", Ds.Tables(0).Rows(0)("EXADJUSTMENTRANK8"))
        Assert.Equal("C", Ds.Tables(1).Rows(0)("INADJUSTMENTRANK8"))
        Assert.Equal(Day, Ds.Tables(1).Rows(0)("dbdate"))
    End Sub

    <Fact>
    Public Sub EngineDetailFindsRecordsByEngineDayOrNumNewestFirst()
        ' Two records differ only in case and share an apostrophe, and both match "D3'1", so the
        ' engine search ignores case and survives the quote. Newest first puts Second (23:00)
        ' before First (08:00).
        Dim First As Integer = AddRecord("D3'1", New DateTime(2030, 5, 6, 8, 0, 0), "EXRANK1", "A")
        Dim Second As Integer = AddRecord("d3'1", New DateTime(2030, 5, 6, 23, 0, 0), "EXRANK1", "A")
        ' This record falls at midnight of the following day, so it is out of both the engine
        ' search and the day search.
        AddRecord("D3'2", New DateTime(2030, 5, 7, 0, 0, 0), "EXRANK1", "A")
        Dim ByEngine As DataTable = Flow.fillengDetailDataset(1, "D3'1").Tables(0)
        Assert.Equal(New Object() {Second, First}, ByEngine.Rows.Cast(Of DataRow).Select(Function(R) R("num")).ToArray())
        Dim ByDay As DataTable = Flow.fillengDetailDataset(2, "2030/05/06").Tables(0)
        Assert.Equal(2, ByDay.Rows.Count)
        Assert.Equal(Second, ByDay.Rows(0)("num"))
        Assert.Equal("D3'1", Flow.fillengDetailDataset(3, CStr(First)).Tables(0).Rows(0)("engnum"))
        ' Any other type builds no statement, and the call throws.
        Assert.ThrowsAny(Of Exception)(Function() Flow.fillengDetailDataset(4, "D3'1"))
    End Sub

    <Fact>
    Public Sub ExhaustAndIntakeDetailIsRoundedWithBlankBoreAndJournalPositions()
        ' 12.34567 comes back rounded to three places as 12.346.
        Dim Num As Integer = AddRecord("D4", Day, "exbore1", 12.34567)
        Run("update data set INCAMJR8 = ? where num = ?", 0.0004, Num)
        Dim Ds As DataSet = Flow.fillexdetailDataFlow(CStr(Num))
        Assert.Equal(12.346, Ds.Tables(0).Rows(0)("exbore1"))
        Assert.Equal("", Ds.Tables(0).Rows(0)("exbore5"))
        Assert.Equal("", Ds.Tables(1).Rows(0)("inJOUR8"))
        ' 0.0004 rounded to three places is 0.0.
        Assert.Equal(0.0, Ds.Tables(1).Rows(0)("inCAMJR8"))
        Assert.Equal("0", Ds.Tables(0).Rows(0)("EXADJUSTMENTRANK1"))
    End Sub

    <Fact>
    Public Sub TotalDataNumbersTheRowsOfEachPartByDateOrNum()
        ' Two records fall on the same day, at 14:05 and 15:00; the second is then given values in
        ' three different parts' columns.
        Dim Older As Integer = AddRecord("D5a", New DateTime(2030, 7, 8, 14, 5, 0), "EXRANK1", "A")
        Dim Newer As Integer = AddRecord("D5b", New DateTime(2030, 7, 8, 15, 0, 0), "EXRANK1", "B")
        Run("update data set exbore1 = ?, EXSHIM8 = ?, INHEAD1 = ? where num = ?", 1.23456, 2.5, 3.0, Newer)
        ' Each of types 1 to 9 gives 20 columns, with No. numbering the rows 1 and 2. The newer
        ' engine comes first except under type 9.
        For Type As Integer = 1 To 9
            Dim Rows As DataTable = Flow.fillTotalDataFlow(Type, 1, "", "2030/07/08").Tables(0)
            Assert.Equal(20, Rows.Columns.Count)
            Assert.Equal(New Object() {1, 2}, Rows.Rows.Cast(Of DataRow).Select(Function(R) R("No.")).ToArray())
            Assert.Equal(If(Type = 9, "D5a", "D5b"), Rows.Rows(0)("EngNum"))
        Next
        Dim ByNum As DataTable = Flow.fillTotalDataFlow(3, 2, CStr(Newer), "").Tables(0)
        Assert.Equal(1, ByNum.Rows.Count)
        ' Position columns are named with a leading space, " 1" to " 8", and 1.23456 rounds to
        ' 1.235.
        Assert.Equal(1.235, ByNum.Rows(0)(" 1"))
        ' An empty position shows as a single space here.
        Assert.Equal(" ", ByNum.Rows(0)(" 5"))
        Assert.Equal("Jul  8 2", ByNum.Rows(0)("Date"))
        Assert.Equal("  3:00PM", ByNum.Rows(0)("Time"))
        Assert.Equal("2030/07/08", Flow.fillTotalDataFlow(1, 1, "", "2030/07/08").Tables(0).Rows(0)("Date"))
        Assert.Equal("B", Flow.fillTotalDataFlow(1, 2, CStr(Newer), "").Tables(0).Rows(0)(" 1"))
        ' Type 4 names its columns without the leading space, and 3.0 is read from INHEAD1.
        Assert.Equal(3.0, Flow.fillTotalDataFlow(4, 2, CStr(Newer), "").Tables(0).Rows(0)("1"))
        ' Type 9 shows EXSHIM8 under " 8".
        Assert.Equal(2.5, Flow.fillTotalDataFlow(9, 2, CStr(Newer), "").Tables(0).Rows(0)(" 8"))
        ' Type 10 is outside 1 to 9 and is expected to throw.
        Assert.ThrowsAny(Of Exception)(Function() Flow.fillTotalDataFlow(10, 1, "", "2030/07/08"))
    End Sub

    <Fact>
    Public Sub RepeatDataGivesNumberedReadingsTheStandardAndTheEngineDates()
        ' The two readings are an hour apart, and only the earlier one has EXSHIM1.
        Run("insert into tbRepeatMLARecheck (engnum, dbdate, EXSHIM1) values (?, ?, ?)", "D6", New DateTime(2030, 9, 1, 10, 0, 0), 1.23456)
        Run("insert into tbRepeatMLARecheck (engnum, dbdate, INSHIM2) values (?, ?, ?)", "D6", New DateTime(2030, 9, 1, 11, 0, 0), 2.0)
        Run("insert into tbStandard_MLARecheck (DBDATE, INSHIM_LSL3, INSHIM_LSL4, INSHIM_USL3, INSHIM_USL4, EXSHIM_OFFSET1) values (?, ?, ?, ?, ?, ?)", Day, 3.3, 4.4, 3.5, 4.6, 0.1)
        For Each QryTyp As Integer In New Integer() {1, 2}
            ' Query type 1 searches by engine, where "d6" still matches D6; type 2 searches by
            ' day.
            Dim Ds As DataSet = Flow.fillRepeatTotalDataFlow(1, QryTyp, If(QryTyp = 1, "d6", "2030/09/01"))
            Assert.Equal(3, Ds.Tables.Count)
            Dim Readings As DataTable = Ds.Tables(0)
            Assert.Equal(19, Readings.Columns.Count)
            ' Newest first puts the 11:00 reading at No. 1. Its missing EX1 reads 0.0, and the
            ' 10:00 reading's 1.23456 reads 1.235.
            Assert.Equal(1, Readings.Rows(0)("No."))
            ' dbdate comes back as text in yyyy-MM-dd HH:mm:ss form.
            Assert.Equal("2030-09-01 11:00:00", Readings.Rows(0)("dbdate"))
            Assert.Equal(0.0, Readings.Rows(0)("EX1"))
            Assert.Equal(1.235, Readings.Rows(1)("EX1"))
            ' Standard columns come back renamed, for example INSHIM_LSL4 as INLSL4 and
            ' EXSHIM_OFFSET1 as EXOFFSET1.
            Assert.Equal(4.4, Ds.Tables(1).Rows(0)("INLSL4"))
            Assert.Equal(3.3, Ds.Tables(1).Rows(0)("INLSL3"))
            Assert.Equal(4.6, Ds.Tables(1).Rows(0)("INUSL4"))
            Assert.Equal(0.1, Ds.Tables(1).Rows(0)("EXOFFSET1"))
            ' The third table lists one engine and date row per reading.
            Assert.Equal(2, Ds.Tables(2).Rows.Count)
            Assert.Equal("D6", Ds.Tables(2).Rows(0)("EngNum"))
        Next
        For Type As Integer = 2 To 6
            ' Types 2 to 6 with no matching engine still give three tables, with 19 reading
            ' columns and 48 standard columns.
            Dim Ds As DataSet = Flow.fillRepeatTotalDataFlow(Type, 1, "none")
            Assert.Equal(3, Ds.Tables.Count)
            Assert.Equal(19, Ds.Tables(0).Columns.Count)
            Assert.Equal(48, Ds.Tables(1).Columns.Count)
        Next
        Assert.ThrowsAny(Of Exception)(Function() Flow.fillRepeatTotalDataFlow(7, 1, "D6"))
    End Sub

    <Fact>
    Public Sub UpdateRankWritesTheFieldAndClosesTheRankCheckWhenAsked()
        Dim Num As Integer = AddRecord("D7", Day, "EXRANK3", "A")
        Run("insert into tblRankCheck (num, EngNo, Status) values (?, ?, ?)", Num, "D7", "y")
        ' One row is changed. The apostrophe in the value is stored as given, and False leaves the
        ' rank check at "y".
        Assert.Equal(1, Flow.UpdateRankflow(CStr(Num), "B'", "EXRANK3", False))
        Assert.Equal("B'", Run("select EXRANK3 from data where num = ?", Num).Rows(0)(0))
        Assert.Equal("y", Run("select Status from tblRankCheck where num = ?", Num).Rows(0)(0))
        ' True also sets that record's rank check Status to "N".
        Flow.UpdateRankflow(CStr(Num), "C", "INADJUSTMENTRANK2", True)
        Assert.Equal("C", Run("select INADJUSTMENTRANK2 from data where num = ?", Num).Rows(0)(0))
        Assert.Equal("N", Run("select Status from tblRankCheck where num = ?", Num).Rows(0)(0))
    End Sub

    <Fact>
    Public Sub ColumnNamesAndSpcDataForAChosenColumn()
        ' Column names cover the measure and rank columns but not the ...ok judgement columns or
        ' num, engnum and dbdate. They are sorted without regard to case.
        Dim Names As List(Of String) = Flow.fillColumnNames().Tables(0).Rows.Cast(Of DataRow).Select(Function(R) CStr(R("name"))).ToList()
        Assert.Contains("EXBORE1", Names)
        Assert.Contains("INSHIM8", Names)
        Assert.DoesNotContain("EXBORE1ok", Names)
        Assert.DoesNotContain("num", Names)
        Assert.DoesNotContain("engnum", Names)
        Assert.DoesNotContain("dbdate", Names)
        Assert.Equal(Names.OrderBy(Function(N) N, StringComparer.OrdinalIgnoreCase).ToList(), Names)

        ' The range runs from 00:00 of the first day through 23:59 of the last, so the record at
        ' 00:00 of the next day is left out.
        AddRecord("D8a", New DateTime(2030, 10, 1, 0, 0, 0), "EXHEAD2", 7.456)
        AddRecord("D8b", New DateTime(2030, 10, 3, 23, 59, 0), "EXRANK1", "A")
        AddRecord("D8c", New DateTime(2030, 10, 4, 0, 0, 0), "EXHEAD2", 1.0)
        Dim Spc As DataTable = Flow.fillspcData("2030/10/01", "2030/10/03", "EXHEAD2").Tables(0)
        ' Rows come newest first. D8b's missing EXHEAD2 reads 0, and 7.456 rounds to two places as
        ' 7.46.
        Assert.Equal(New Object() {"D8b", "D8a"}, Spc.Rows.Cast(Of DataRow).Select(Function(R) R("engnum")).ToArray())
        Assert.Equal(0.0, CDbl(Spc.Rows(0)("EXHEAD2")))
        Assert.Equal(7.46, CDbl(Spc.Rows(1)("EXHEAD2")))
    End Sub

    <Fact>
    Public Sub ParetoCountsEachPositionsJudgementBetweenTheDates()
        ' " NG" and "ng" both count for Ex1 between the dates, and the fourth record, a month
        ' later, is outside them.
        AddRecord("D9a", New DateTime(2030, 11, 1, 8, 0, 0), "exbore1ok", " NG")
        AddRecord("D9b", New DateTime(2030, 11, 2, 8, 0, 0), "exbore1ok", "ng")
        AddRecord("D9c", New DateTime(2030, 11, 3, 8, 0, 0), "INHEAD8OK", "NG")
        AddRecord("D9d", New DateTime(2030, 12, 1, 8, 0, 0), "exbore1ok", "NG")
        Dim Bore As DataRow = Flow.fillParetoData("2030/11/01", "2030/11/30", "ExBore", "NG").Tables(0).Rows(0)
        Assert.Equal(2, Bore("Ex1"))
        Assert.Equal(0, Bore("Ex2"))
        Assert.Equal(1, Flow.fillParetoData("2030/11/01", "2030/11/30", "INHEAD", "NG").Tables(0).Rows(0)("IN8"))
        ' An unknown part name is expected to throw.
        Assert.ThrowsAny(Of Exception)(Function() Flow.fillParetoData("2030/11/01", "2030/11/30", "NOPART", "NG"))
    End Sub

    <Fact>
    Public Sub LoadListsGiveThePointsTheEnginesAndTheReadings()
        ' Each repeat table maps to its list type and a count of 16 points.
        Dim Counts As New Dictionary(Of String, Integer()) From {
            {"tbRepeatMLARecheck", {1, 16}}, {"tbRepeatHeadHeight", {2, 16}}, {"tbRepeatCamshaft", {3, 16}}}
        For Each Item In Counts
            Assert.Equal(Item.Value(1), Flow.fillLoadListDataFlow(Item.Key, Item.Value(0)).Tables(0).Rows.Count)
        Next
        Dim CamBase As DataTable = Flow.fillLoadListDataFlow("tbRepeatCamshaft", 4).Tables(0)
        Assert.All(CamBase.Rows.Cast(Of DataRow), Sub(R) Assert.Contains("CBASE", CStr(R("a"))))
        Assert.Equal(8, Flow.fillLoadListDataFlow("tbRepeatCamshaft", 5).Tables(0).Rows.Count)

        Run("insert into tbRepeatHeadBore (engnum, dbdate, EXBORE2) values (?, ?, ?)", "D10a", Day, 5.55555)
        ' D10a has two readings and D10b has one with a null value.
        Run("insert into tbRepeatHeadBore (engnum, dbdate, EXBORE2) values (?, ?, ?)", "D10b", Day, DBNull.Value)
        Run("insert into tbRepeatHeadBore (engnum, dbdate, EXBORE2) values (?, ?, ?)", "D10a", Day, 1.0)
        Dim Engines As DataTable = Flow.fillLoadListDataFlowName("tbRepeatHeadBore").Tables(0)
        Assert.Equal(New Object() {"D10b", "D10a"}, Engines.Rows.Cast(Of DataRow).Select(Function(R) R("engnum")).Where(Function(E) CStr(E).StartsWith("D10")).ToArray())
        ' Engines are quoted as the screen builds them, and "D10B" matches D10b without regard to
        ' case. The null reads as 0.0 and 5.55555 as 5.556.
        Dim Grid As DataTable = Flow.fillLoadRRGridDataFlow("EXBORE2", "tbRepeatHeadBore", "'D10a','D10B'").Tables(0)
        Assert.Equal(New Object() {1.0, 0.0, 5.556}, Grid.Rows.Cast(Of DataRow).Select(Function(R) CObj(CDbl(R("val")))).ToArray())
    End Sub

    <Fact>
    Public Sub StandardsAreReadUpdatedOnOneSideOrAddedForBoth()
        ' Asking with one side's part name gives a standard table that also holds the other side's
        ' columns.
        Assert.True(Flow.fillStandardCheckFlow("INSHIM").Tables(0).Columns.Contains("EXSHIM_LSL8"))
        Assert.True(Flow.fillStandardCheckFlow("EXJOURNAL").Tables(0).Columns.Contains("INCBASE_USL1"))
        Assert.True(Flow.fillStandardCheckFlow("INHEADHEIGHT").Tables(0).Columns.Contains("EXHEAD_OFFSET2"))
        Assert.True(Flow.fillStandardCheckFlow("EXHEADBORE").Tables(0).Columns.Contains("INBORE_LSL4"))
        Assert.ThrowsAny(Of Exception)(Function() Flow.fillStandardCheckFlow("NOPART"))

        ' With no standard row yet, the call adds one dated today. Its LSL, OFFSET and USL columns
        ' hold the three values on both sides and at positions other than 2, as the columns read
        ' back show.
        Assert.Equal(1, Flow.UpdateStandardflow("EXHEADBORE", 2, -0.02, 0.5, 0.03))
        Dim Added As DataTable = Run("select EXBORE_LSL1, INBORE_OFFSET4, INBORE_USL2, DBDATE from tbStandard_HeadBore")
        Assert.Equal(1, Added.Rows.Count)
        Assert.Equal(New Object() {-0.02, 0.5, 0.03}, New Object() {Added.Rows(0)(0), Added.Rows(0)(1), Added.Rows(0)(2)})
        Assert.Equal(DateTime.Now.Date, CDate(Added.Rows(0)(3)).Date)

        ' With a row present, only the IN side changes, at every position checked; EXBORE_LSL1
        ' keeps -0.02.
        Assert.Equal(1, Flow.UpdateStandardflow("INHEADBORE", 1, -0.1, 0.2, 0.3))
        Dim Updated As DataRow = Run("select EXBORE_LSL1, INBORE_LSL4, INBORE_OFFSET1, INBORE_USL3 from tbStandard_HeadBore").Rows(0)
        Assert.Equal(-0.02, Updated(0))
        Assert.Equal(New Object() {-0.1, 0.2, 0.3}, New Object() {Updated(1), Updated(2), Updated(3)})
    End Sub

    <Fact>
    Public Sub WithNoServerTheFillsAndTheUpdatesThrow()
        ' The settings file is pointed at an address with no server. Finally restores it so later
        ' tests reach the database again.
        UseServer("127.0.0.2")
        Try
            Assert.ThrowsAny(Of Exception)(Function() Flow.fillengNumFlow())
            Assert.ThrowsAny(Of Exception)(Function() Flow.fillColumnNames())
            Assert.ThrowsAny(Of Exception)(Function() Flow.fillRepeatTotalDataFlow(1, 1, "D6"))
            Assert.ThrowsAny(Of Exception)(Sub() Flow.UpdateRankflow("1", "A", "EXRANK1", False))
        Finally
            UseServer()
        End Try
    End Sub
End Class
