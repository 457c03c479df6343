' Part of the SQL Server stand-in: turns the T-SQL forms that the project's statements use into
' SQLite's dialect.
Imports System.Text
Imports System.Text.RegularExpressions

Public Module TSql
    Private Const Opts As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline
    Private Const Literal As String = "'(?:[^']|'')*'"

    ' The statements of a batch: split on semicolons outside quotes and brackets, comments dropped.
    Public Function Split(ByVal Batch As String) As List(Of String)
        Dim Result As New List(Of String)
        Dim Current As New StringBuilder
        Dim Quote As Char = Nothing
        Dim I As Integer = 0
        While I < Batch.Length
            Dim C As Char = Batch(I)
            If Quote <> Nothing Then
                If C = Quote Then Quote = Nothing
                Current.Append(C)
            ElseIf C = "-"c AndAlso I + 1 < Batch.Length AndAlso Batch(I + 1) = "-"c Then
                While I < Batch.Length AndAlso Batch(I) <> vbLf
                    I += 1
                End While
            ElseIf C = ";"c Then
                If Current.ToString().Trim() <> "" Then Result.Add(Current.ToString().Trim())
                Current.Clear()
            Else
                If C = "'"c OrElse C = """"c Then Quote = C
                If C = "["c Then Quote = "]"c
                Current.Append(C)
            End If
            I += 1
        End While
        If Current.ToString().Trim() <> "" Then Result.Add(Current.ToString().Trim())
        Return Result
    End Function

    Public Function IsQuery(ByVal Sql As String) As Boolean
        Return Regex.IsMatch(Sql, "^\s*select\b", Opts)
    End Function

    ' The statement in SQLite's dialect; Nothing for session settings (SET, USE) that have
    ' nothing to do here.
    Public Function Translate(ByVal Statement As String) As String
        Dim S As String = Statement.Trim()
        ' A USE statement leaves the connection on the database picked at login, where SQL Server
        ' switches to the named one.
        If Regex.IsMatch(S, "^(set|use)\b", Opts) Then Return Nothing
        ' A #name is a temporary table of this connection alone.
        S = Regex.Replace(S, "(?<![\w'""\]])#(\w+)", "temp.""#$1""")
        If Regex.IsMatch(S, "^create\s+table\b", Opts) Then
            ' SQLite numbers an INTEGER column by itself only when it is the table's primary key,
            ' while SQL Server numbers every identity column.
            S = Regex.Replace(S, "\bint\s+identity\s*\(\s*1\s*,\s*1\s*\)", "INTEGER", Opts)
            Return Regex.Replace(S, "\b(n?varchar|n?char)\s*\(\s*\d+\s*\)", "$0 COLLATE NOCASE", Opts)
        End If
        ' SELECT … INTO t: the table is made from the select, and an identity column numbers its
        ' rows 1, 2, … in the select's order.
        Dim Into As Match = Regex.Match(S, "^select\s+(?<list>.+?)(\s+|(?<='))into\s+(?<table>[\w\[\].""#]+)\s+(?<rest>from\s.+)$", Opts)
        If Into.Success Then
            Dim List As String = Into.Groups("list").Value
            Dim Identity As Match = Regex.Match(List, "identity\s*\(\s*int\s*,\s*1\s*,\s*1\s*\)\s+as\s+(?<name>" & Literal & "|\S+)", Opts)
            List = Regex.Replace(List, "identity\s*\(\s*int\s*,\s*1\s*,\s*1\s*\)", "0", Opts)
            Dim Table As String = Into.Groups("table").Value
            Dim Made As String = "CREATE TABLE " & Table & " AS " & Expressions("select " & List & " " & Into.Groups("rest").Value)
            If Identity.Success Then Made &= "; UPDATE " & Table & " SET """ & Identity.Groups("name").Value.Trim("'"c).Replace("''", "'") & """ = rowid"
            Return Made
        End If
        Return Expressions(S)
    End Function

    Private Function Expressions(ByVal S As String) As String
        Dim Top As Match = Regex.Match(S, "^select\s+top\s+(\d+)\s+", Opts)
        If Top.Success Then S = "select " & S.Substring(Top.Length)
        ' The varchar length is dropped, so CONVERT(varchar(10), d, 120) gives all 19 characters
        ' here, where SQL Server cuts it to yyyy-mm-dd.
        S = Regex.Replace(S, "\bconvert\s*\(\s*n?varchar\s*(\(\s*\d+\s*\))?\s*,\s*([^,()]+?)\s*,\s*(\d+)\s*\)", "ss_convert($2, $3)", Opts)
        S = Regex.Replace(S, "\bconvert\s*\(\s*n?varchar\s*(\(\s*\d+\s*\))?\s*,\s*([^,()]+?)\s*\)", "ss_convert($2, 0)", Opts)
        S = Regex.Replace(S, "\bcast\s*\(\s*([^()]+?)\s+as\s+(decimal|numeric)\s*\(\s*\d+\s*,\s*(\d+)\s*\)\s*\)", "round(cast($1 as real), $3)", Opts)
        S = Regex.Replace(S, "\bisnull\s*\(", "ifnull(", Opts)
        S = Regex.Replace(S, "\bgetdate\s*\(\s*\)", "datetime('now', 'localtime')", Opts)
        S = Regex.Replace(S, "\b(left|right)\s*\(", "ss_$1(", Opts)
        ' This gives the quoted name itself and never NULL, where SQL Server gives a number, or
        ' NULL when there is no such object.
        S = Regex.Replace(S, "\bobject_id\s*\(\s*(" & Literal & ")\s*\)", "$1", Opts)
        S = Regex.Replace(S, "\bsyscolumns\b", "(SELECT m.name AS id, p.name AS name FROM sqlite_master AS m JOIN pragma_table_info(m.name) AS p WHERE m.type = 'table') AS syscolumns", Opts)
        S = Regex.Replace(S, "\bas\s+'((?:[^']|'')*)'", "AS ""$1""", Opts)
        S = NamedItems(S)
        ' Text compares without regard to case, as under SQL Server's default collation.
        S = Regex.Replace(S, "(=|<>|!=|\bbetween\s|\band\s)\s*(" & Literal & ")", "$1 $2 COLLATE NOCASE", Opts)
        Dim Order As Match = Regex.Match(S, "\border\s+by\s+(?<items>[^()]+)$", Opts)
        If Order.Success Then
            Dim Items As New List(Of String)
            For Each Item As String In Order.Groups("items").Value.Split(","c)
                Items.Add(Regex.Replace(Item.Trim(), "^(.+?)(\s+(asc|desc))?$", "$1 COLLATE NOCASE$2", Opts))
            Next
            S = S.Substring(0, Order.Index) & "ORDER BY " & String.Join(", ", Items)
        End If
        If Top.Success Then S &= " LIMIT " & Top.Groups(1).Value
        Return S
    End Function

    ' Select items written name=(expression) become (expression) AS name.
    Private Function NamedItems(ByVal S As String) As String
        Do
            Dim Item As Match = Regex.Match(S, "(?<=(\bselect|,)\s*)(\w+)\s*=\s*\(", Opts)
            If Not Item.Success Then Return S
            Dim Open As Integer = Item.Index + Item.Length - 1
            Dim Depth As Integer = 0
            Dim Close As Integer = Open
            Do
                If S(Close) = "("c Then Depth += 1
                If S(Close) = ")"c Then Depth -= 1
                If Depth = 0 Then Exit Do
                Close += 1
            Loop
            S = S.Substring(0, Item.Index) & S.Substring(Open, Close - Open + 1) & " AS " & Item.Groups(2).Value & S.Substring(Close + 1)
        Loop
    End Function
End Module
