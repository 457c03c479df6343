''' <summary>
''' Gage R and R study of repeat readings: choose a part, a measuring point and engines, Load
''' shows the readings, one column per engine, and the study's figures.
''' </summary>
Public Class frmGageRandR
    ' Part name, repeat table, and the list type of fillLoadListDataFlow for its points.
    Private ReadOnly Parts(,) As String = {{"Shim", "tbRepeatMLARecheck", "1"}, {"Cam journal", "tbRepeatCamshaft", "3"},
                                           {"Cam base", "tbRepeatCamshaft", "4"}, {"Journal", "tbRepeatCamshaft", "5"},
                                           {"Head height", "tbRepeatHeadHeight", "2"}, {"Head bore", "tbRepeatHeadBore", "2"}}
    Private ReadOnly flow As New comandatasetflow

    Public Sub New()
        InitializeComponent()
        ' Docking to fill lets the screen take the whole area of whatever hosts it; the main
        ' window hosts it as the only control of its bottom panel.
        Me.Dock = DockStyle.Fill
        ' The list is filled from column 0 of Parts in row order, so list index i is row i of
        ' Parts, which TableName and the list type at the point query rely on.
        For i As Integer = 0 To Parts.GetLength(0) - 1
            lstParts.Items.Add(Parts(i, 0))
        Next
    End Sub

    Private ReadOnly Property TableName() As String
        Get
            ' This throws when nothing is selected (index -1), so every caller checks
            ' SelectedIndex first.
            Return Parts(lstParts.SelectedIndex, 1)
        End Get
    End Property

    Private Sub lstParts_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstParts.SelectedIndexChanged
        ' Both lists are cleared before the selection check, so clearing the part selection also
        ' empties the points and engines.
        lstPoints.Items.Clear()
        lstEngines.Items.Clear()
        If lstParts.SelectedIndex < 0 Then Exit Sub
        Try
            ' Column 2 of Parts is the list type. For example, "Cam base" gives tbRepeatCamshaft
            ' with type 4, whose points all contain CBASE. The point name is taken from the first
            ' column of each row.
            Dim ds As DataSet = flow.fillLoadListDataFlow(TableName, CInt(Parts(lstParts.SelectedIndex, 2)))
            For Each r As DataRow In ds.Tables(0).Rows
                lstPoints.Items.Add(r(0).ToString())
            Next
            ds = flow.fillLoadListDataFlowName(TableName)
            For Each r As DataRow In ds.Tables(0).Rows
                lstEngines.Items.Add(r("engnum").ToString())
            Next
        Catch ex As Exception
            ' Any query failure is shown under the caption "MLA"; the point list may already be
            ' filled when the engine query fails.
            MessageBox.Show(ex.Message, "MLA", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnLoad_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLoad.Click
        ' A part, a point and at least one checked engine are needed. Otherwise the grid and the
        ' figures keep what the last load showed.
        If lstParts.SelectedIndex < 0 OrElse lstPoints.SelectedItem Is Nothing OrElse lstEngines.CheckedItems.Count = 0 Then Exit Sub
        Dim readings As New Dictionary(Of String, List(Of Double))(StringComparer.OrdinalIgnoreCase)
        Dim quoted As New List(Of String)
        For Each engine As String In lstEngines.CheckedItems
            readings(engine) = New List(Of Double)
            quoted.Add("'" & Replace(engine, "'", "''") & "'")
        Next
        Dim ds As DataSet
        Try
            ds = flow.fillLoadRRGridDataFlow(lstPoints.SelectedItem.ToString(), TableName, String.Join(",", quoted.ToArray()))
        Catch ex As Exception
            MessageBox.Show(ex.Message, "MLA", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On failure the method leaves before touching the grid, so the earlier readings stay
            ' shown.
            Exit Sub
        End Try
        For Each r As DataRow In ds.Tables(0).Rows
            ' Readings are appended in the order the rows come back. An engnum that matches no
            ' checked engine would fail the dictionary lookup.
            readings(r("engnum").ToString()).Add(CDbl(r("val")))
        Next

        Dim grid As New DataTable
        Dim rows As Integer = 0
        ' There is one Double column per engine, and the row count is the longest list; with 3
        ' readings for one engine and 2 for another, the grid has 3 rows.
        For Each engine As String In readings.Keys
            grid.Columns.Add(engine, GetType(Double))
            rows = Math.Max(rows, readings(engine).Count)
        Next
        For i As Integer = 0 To rows - 1
            Dim row As DataRow = grid.NewRow()
            For Each engine As String In readings.Keys
                ' A shorter engine leaves its lower cells empty (DBNull) instead of failing on the
                ' index.
                If i < readings(engine).Count Then row(engine) = readings(engine)(i)
            Next
            grid.Rows.Add(row)
        Next
        grdReadings.DataSource = grid

        Dim figures As Double() = Study(readings.Values)
        txtEV.Text = If(figures Is Nothing, "", figures(0).ToString("0.0000"))
        txtPV.Text = If(figures Is Nothing, "", figures(1).ToString("0.0000"))
        txtTV.Text = If(figures Is Nothing, "", figures(2).ToString("0.0000"))
        ' %GRR stays blank when TV is 0, where Study returns 0 for it.
        txtGRR.Text = If(figures Is Nothing OrElse figures(2) = 0, "", figures(3).ToString("0.00"))
    End Sub

    ''' <summary>
    ''' EV (the pooled standard deviation of the readings within each engine), PV (the standard
    ''' deviation of the engine means), TV = √(EV² + PV²) and %GRR = 100 · EV / TV; Nothing with
    ''' fewer than two engines or an engine with fewer than two readings.
    ''' </summary>
    Public Shared Function Study(ByVal readings As IEnumerable(Of List(Of Double))) As Double()
        ' means collects one mean per engine for PV. squares and freedom pool the within-engine
        ' spread as Σ(v − mean)² over Σ(n − 1).
        Dim means As New List(Of Double)
        Dim squares As Double = 0
        Dim freedom As Integer = 0
        For Each values As List(Of Double) In readings
            ' One engine with fewer than two readings makes the whole study Nothing, which also
            ' keeps freedom above zero.
            If values.Count < 2 Then Return Nothing
            Dim mean As Double = values.Average()
            means.Add(mean)
            For Each v As Double In values
                squares += (v - mean) ^ 2
            Next
            freedom += values.Count - 1
        Next
        ' Fewer than two engines, including none, gives Nothing, since PV divides by means.Count −
        ' 1.
        If means.Count < 2 Then Return Nothing
        ' For example, G1 {1.01, 1.03} and G2 {1.2, 1.24} give squares 0.001 and freedom 2, so EV
        ' = √0.0005 ≈ 0.0224. Their means 1.02 and 1.22 give PV = √0.02 ≈ 0.1414, TV ≈ 0.1432 and
        ' %GRR ≈ 15.62.
        Dim ev As Double = Math.Sqrt(squares / freedom)
        Dim grand As Double = means.Average()
        Dim pv As Double = Math.Sqrt(means.Sum(Function(m) (m - grand) ^ 2) / (means.Count - 1))
        Dim tv As Double = Math.Sqrt(ev ^ 2 + pv ^ 2)
        ' TV is 0 only when every reading is equal; %GRR is then 0 and not a division by zero.
        Return New Double() {ev, pv, tv, If(tv = 0, 0, 100 * ev / tv)}
    End Function
End Class
