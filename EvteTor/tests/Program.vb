Imports System.Data.Odbc
Imports System.IO
Imports Xunit

' The tests' own database on the SQL Server stand-in, started as the README's test command starts
' it; the program reaches it through the dbConnString.txt written beside the test run.
Module Program
    Public ReadOnly Database As String = "EvteTorTest" & DateTime.Now.ToString("yyyyMMddHHmmssfff")
    Private Started As Boolean

    Public Sub UseServer(Optional ByVal Server As String = "127.0.0.1")
        If Not Started Then
            Dim Root As String = Path.GetFullPath(Path.Combine(Application.StartupPath, "..", "..", "..", "..", ".."))
            Dim Start As Process = Process.Start("bash", Path.Combine(Root, "stubs", "sqlserver", "start"))
            Start.WaitForExit()
            Assert.Equal(0, Start.ExitCode)
            Started = True
        End If
        File.WriteAllText(SettingsFile, Server & "," & Database & ",sa,sa" & vbCrLf)
    End Sub

    Public ReadOnly Property SettingsFile() As String
        Get
            Return Path.Combine(Application.StartupPath, "dbConnString.txt")
        End Get
    End Property

    ' Runs a statement on the tests' database with its values as parameters; gives what it selects.
    Public Function Run(ByVal Sql As String, ByVal ParamArray Values As Object()) As DataTable
        UseServer()
        Using Con As New OdbcConnection("Driver={SQL Server};Server=127.0.0.1;Database=" & Database & ";Uid=sa;Pwd=sa;")
            Con.Open()
            Dim Cmd As New OdbcCommand(Sql, Con)
            For Each V As Object In Values
                Cmd.Parameters.AddWithValue("@p", V)
            Next
            Dim Result As New DataTable
            Result.Load(Cmd.ExecuteReader())
            Return Result
        End Using
    End Function

    ' Adds a data record and gives its num.
    Public Function AddRecord(ByVal EngNum As String, ByVal Moment As DateTime, ByVal Column As String, ByVal Value As Object) As Integer
        Run("insert into data (engnum, dbdate, " & Column & ") values (?, ?, ?)", EngNum, Moment, Value)
        Return CInt(Run("select max(num) from data").Rows(0)(0))
    End Function

    ' Acts on the first shown form that Match picks, from a timer, while the test's own call (a
    ' modal dialog, say) runs.
    Public Function WhenOpen(ByVal Match As Func(Of Form, Boolean), ByVal Act As Action(Of Form)) As Timer
        Dim Watch As New Timer
        Watch.Interval = 100
        AddHandler Watch.Tick, Sub()
                                   Dim Open As New List(Of Form)
                                   For Each F As Form In Application.OpenForms
                                       Open.Add(F)
                                   Next
                                   For Each F As Form In Open
                                       If F.Visible AndAlso Match(F) Then
                                           Watch.Stop()
                                           Act(F)
                                           Exit For
                                       End If
                                   Next
                               End Sub
        Watch.Start()
        Return Watch
    End Function

    Public Sub Pump(ByVal Seconds As Double, Optional ByVal Until As Func(Of Boolean) = Nothing)
        Dim Began As DateTime = DateTime.Now
        While (DateTime.Now - Began).TotalSeconds < Seconds AndAlso (Until Is Nothing OrElse Not Until())
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ' Clicks the shown window named Name (a button of another process) through xdotool, at X, Y
    ' inside it; False when none shows within 20 seconds.
    Public Function ClickWindow(ByVal Name As String, ByVal X As Integer, ByVal Y As Integer) As Boolean
        Dim Began As DateTime = DateTime.Now
        While (DateTime.Now - Began).TotalSeconds < 20
            Dim Found As String = Xdo("search --onlyvisible --name ""^" & Name & "$""")
            If Found <> "" Then
                Xdo("mousemove --window " & Found.Split(vbLf(0))(0) & " " & X & " " & Y & " click 1")
                Return True
            End If
            Threading.Thread.Sleep(200)
        End While
        Return False
    End Function

    Private Function Xdo(ByVal Arguments As String) As String
        Dim Info As New ProcessStartInfo("xdotool", Arguments)
        Info.UseShellExecute = False
        Info.RedirectStandardOutput = True
        Using Run As Process = Process.Start(Info)
            Dim Output As String = Run.StandardOutput.ReadToEnd().Trim()
            Run.WaitForExit()
            Return Output
        End Using
    End Function

    Public Function Press(ByVal Owner As Control, ByVal Text As String) As Boolean
        For Each C As Control In Owner.Controls
            If TypeOf C Is Button AndAlso C.Text = Text Then
                CType(C, Button).PerformClick()
                Return True
            End If
            If Press(C, Text) Then Return True
        Next
        Return False
    End Function
End Module
