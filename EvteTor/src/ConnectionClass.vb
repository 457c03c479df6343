Imports System.Data.Odbc
Imports System.IO

Public Class ConnectionClass
    ''' <summary>
    ''' An open connection made from the saved settings (server,database,user,password in
    ''' dbConnString.txt beside the program, the password being the rest of the line), or Nothing
    ''' when it can't be made; dbConChk tells which.
    ''' </summary>
    Public ReadOnly Property Conobj() As OdbcConnection
        Get
            Try
                Dim ss As String() = Split(File.ReadAllText(System.Windows.Forms.Application.StartupPath & "\" & "dbConnString.txt").Trim(), ",", 4)
                Dim con As New OdbcConnection("Driver={SQL Server};Server=" & ss(0) & ";Database=" & ss(1) & ";Uid=" & ss(2) & ";Pwd=" & ss(3) & ";")
                con.Open()
                CommanVariable.dbConChk = False
                Return con
            Catch ex As Exception
                CommanVariable.dbConChk = True
                Return Nothing
            End Try
        End Get
    End Property
End Class
