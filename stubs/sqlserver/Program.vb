' Stand-in for Microsoft SQL Server. Listens on loopback, speaks TDS to FreeTDS clients and runs
' their T-SQL on SQLite: one database file a database name, made from the schema when missing.
' Usage: SqlServer.exe PORT DATA_FOLDER SCHEMA_FILE
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program
    Sub Main(ByVal Args As String())
        Dim Port As Integer = CInt(Args(0))
        Dim DataFolder As String = Args(1)
        Dim Schema As String = IO.File.ReadAllText(Args(2))
        IO.Directory.CreateDirectory(DataFolder)
        Dim Listener As New TcpListener(IPAddress.Loopback, Port)
        Listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & Port)
        Do
            Dim Client As TcpClient = Listener.AcceptTcpClient()
            Dim Session As New TdsSession(Client, DataFolder, Schema)
            Dim Worker As New Thread(AddressOf Session.Run)
            Worker.IsBackground = True
            Worker.Start()
        Loop
    End Sub
End Module
