' Part of the SQL Server stand-in: one client connection. Reads TDS messages (pre-login, login,
' SQL batch, RPC call of sp_executesql) and answers them with the tokens FreeTDS reads.
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports Mono.Data.Sqlite

Public Class TdsSession
    Private ReadOnly Client As TcpClient
    Private ReadOnly Stream As NetworkStream
    Private ReadOnly DataFolder As String
    Private ReadOnly Schema As String
    Private Db As SqliteConnection

    Public Sub New(ByVal Client As TcpClient, ByVal DataFolder As String, ByVal Schema As String)
        Me.Client = Client
        Me.Stream = Client.GetStream()
        Me.DataFolder = DataFolder
        Me.Schema = Schema
    End Sub

    Public Sub Run()
        Try
            Do
                Dim Type As Byte
                Dim Message As Byte() = ReadMessage(Type)
                If Message Is Nothing Then Exit Do
                Dim Reply As New TokenWriter
                Select Case Type
                    Case &H12
                        Reply.Raw(New Byte() {0, 0, 11, 0, 6, 1, 0, 17, 0, 1, &HFF, 15, 0, 7, &HD0, 0, 0, 2})
                    Case &H10
                        Login(Message, Reply)
                    Case &H1
                        Dim Skip As Integer = BitConverter.ToInt32(Message, 0)
                        RunStatements(Encoding.Unicode.GetString(Message, Skip, Message.Length - Skip), Nothing, &HFD, False, Reply)
                    Case &H3
                        RunProcedure(Message, Reply)
                    Case Else
                        ' Other requests, an attention among them, get a bare done token, while
                        ' SQL Server answers an attention with its attention flag set.
                        Reply.Done(&HFD, 0, 0)
                End Select
                Send(Reply.ToArray())
            Loop
        Catch ex As IOException
        Finally
            Client.Close()
            If Db IsNot Nothing Then Db.Dispose()
        End Try
    End Sub

    ' One message: the packets up to the one whose status marks the end.
    Private Function ReadMessage(ByRef Type As Byte) As Byte()
        Dim Body As New MemoryStream
        Do
            Dim Header As Byte() = ReadExact(8)
            If Header Is Nothing Then Return Nothing
            Type = Header(0)
            Dim Length As Integer = Header(2) * 256 + Header(3)
            Dim Data As Byte() = ReadExact(Length - 8)
            If Data Is Nothing Then Return Nothing
            Body.Write(Data, 0, Data.Length)
            If (Header(1) And 1) = 1 Then Return Body.ToArray()
        Loop
    End Function

    Private Function ReadExact(ByVal Count As Integer) As Byte()
        Dim Buffer(Count - 1) As Byte
        Dim Done As Integer = 0
        While Done < Count
            Dim N As Integer = Stream.Read(Buffer, Done, Count - Done)
            If N <= 0 Then Return Nothing
            Done += N
        End While
        Return Buffer
    End Function

    ' Replies go out as packets of type 4 of at most 4096 bytes.
    Private Sub Send(ByVal Payload As Byte())
        Dim Offset As Integer = 0
        Dim Id As Byte = 1
        Do
            ' The packet size asked for at login is ignored here, unlike SQL Server, which uses
            ' the size agreed at login.
            Dim Size As Integer = Math.Min(4088, Payload.Length - Offset)
            Dim Last As Boolean = Offset + Size >= Payload.Length
            Dim Header As Byte() = {4, CByte(If(Last, 1, 0)), CByte((Size + 8) \ 256), CByte((Size + 8) Mod 256), 0, 0, Id, 0}
            Stream.Write(Header, 0, 8)
            Stream.Write(Payload, Offset, Size)
            Offset += Size
            Id = CByte((Id + 1) Mod 256)
            If Last Then Exit Do
        Loop
    End Sub

    ' Any user name and password are taken; the database name picks the SQLite file.
    Private Sub Login(ByVal Message As Byte(), ByVal Reply As TokenWriter)
        Dim At As Integer = BitConverter.ToUInt16(Message, 68)
        Dim Chars As Integer = BitConverter.ToUInt16(Message, 70)
        Dim Database As String = Encoding.Unicode.GetString(Message, At, Chars * 2)
        If Database = "" Then Database = "master"
        Try
            Db = OpenDatabase(Path.Combine(DataFolder, Database & ".db"))
        Catch ex As Exception
            Reply.ErrorMessage(4060, "Cannot open database """ & Database & """: " & ex.Message)
            Reply.Done(&HFD, 2, 0)
            Return
        End Try
        Dim Env As New TokenWriter
        Env.Raw(New Byte() {1})
        Env.BVarChar(Database)
        Env.BVarChar("master")
        Reply.Token(&HE3, Env)
        Dim Ack As New TokenWriter
        Ack.Raw(New Byte() {1, Message(7), Message(6), Message(5), Message(4)})
        Ack.BVarChar("SQL Server stand-in")
        Ack.Raw(New Byte() {15, 0, 7, &HD0})
        Reply.Token(&HAD, Ack)
        Reply.Done(&HFD, 0, 0)
    End Sub

    Private Function OpenDatabase(ByVal File As String) As SqliteConnection
        SqlFunctions.Register()
        ' A database that doesn't exist yet is made from the schema, where SQL Server refuses the
        ' login with error 4060.
        Dim IsNew As Boolean = Not IO.File.Exists(File)
        Dim Connection As New SqliteConnection("Data Source=" & File & ";Version=3;Default Timeout=30")
        Connection.Open()
        If IsNew Then
            For Each Statement As String In TSql.Split(Schema)
                Using Command As New SqliteCommand(TSql.Translate(Statement), Connection)
                    Command.ExecuteNonQuery()
                End Using
            Next
        End If
        Return Connection
    End Function

    ' sp_executesql: the statement, its parameter declarations, then one value a parameter.
    Private Sub RunProcedure(ByVal Message As Byte(), ByVal Reply As TokenWriter)
        Dim Reader As New RpcReader(Message)
        Dim Values As New List(Of Object)
        While Not Reader.AtEnd
            Values.Add(Reader.Parameter())
        End While
        Dim Ok As Boolean = RunStatements(CStr(Values(0)), Values.GetRange(2, Values.Count - 2), &HFF, True, Reply)
        Reply.Raw(New Byte() {&H79, 0, 0, 0, 0})
        Reply.Done(&HFE, CUShort(If(Ok, 0, 2)), 0)
    End Sub

    ' Runs each statement of a batch and answers with its result set or row count; stops at the
    ' first error. Returns False after an error.
    Private Function RunStatements(ByVal Batch As String, ByVal Values As List(Of Object), ByVal DoneToken As Byte, ByVal InProc As Boolean, ByVal Reply As TokenWriter) As Boolean
        Dim Statements As List(Of String) = TSql.Split(Batch)
        If Statements.Count = 0 Then Reply.Done(DoneToken, CUShort(If(InProc, 1, 0)), 0)
        For I As Integer = 0 To Statements.Count - 1
            Dim More As UShort = CUShort(If(InProc OrElse I < Statements.Count - 1, 1, 0))
            Try
                Dim Sql As String = TSql.Translate(Statements(I))
                ' SET NOCOUNT ON and other SET statements do nothing, so row counts still go out
                ' where SQL Server would leave them off.
                If Sql Is Nothing Then
                    Reply.Done(DoneToken, More, 0)
                    Continue For
                End If
                Using Command As New SqliteCommand(Sql, Db)
                    If Values IsNot Nothing Then
                        For P As Integer = 0 To Values.Count - 1
                            Command.Parameters.Add(New SqliteParameter("@P" & (P + 1), Values(P)))
                        Next
                    End If
                    If TSql.IsQuery(Sql) Then
                        Using Rows As SqliteDataReader = Command.ExecuteReader()
                            Dim Count As Integer = Reply.ResultSet(Rows)
                            Reply.Done(DoneToken, More Or &H10US, Count)
                        End Using
                    Else
                        Dim Count As Integer = Command.ExecuteNonQuery()
                        Reply.Done(DoneToken, More Or CUShort(If(Count >= 0, &H10, 0)), Math.Max(Count, 0))
                    End If
                End Using
            Catch ex As Exception
                Console.WriteLine("error: " & ex.Message & " in: " & Statements(I))
                ' Every SQLite failure is reported as error 50000, the number SQL Server gives to
                ' RAISERROR text, not the number SQL Server would give that failure.
                Reply.ErrorMessage(50000, ex.Message)
                Reply.Done(DoneToken, CUShort(If(InProc, 3, 2)), 0)
                ' SQL Server goes on with the next statement after most statement errors, but here
                ' the rest of the batch is dropped.
                Return False
            End Try
        Next
        Return True
    End Function
End Class
