Imports System.IO
Imports System.Data.SqlClient

Public Class frmDBChek

    ''' <summary>
    ''' Selects which text box Timer1_Tick fills with keypad input: 1 server, 2 database, 3 user
    ''' name, 4 password. Any other value, such as the starting 0, leaves every box unchanged.
    ''' </summary>
    Public loginclick As Integer = 0
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region
    ''' <summary>
    ''' Fills the four boxes from the saved settings file first, then tries a connection with those
    ''' values. A working saved setting skips this screen and opens the main window straight away.
    ''' Exceptions here are swallowed, leaving this form showing.
    ''' </summary>
    Private Sub frmDBChek_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            TextBox1.Focus()
            Call readDBSetting()
            Dim Conn As New ConnectionClass
            Dim con As Odbc.OdbcConnection
            con = Conn.Conobj
            ' dbConChk is read only after Conobj has been fetched, so the flag reflects this
            ' attempt's values. True keeps this form up for the user to correct them.
            If CommanVariable.dbConChk = True Then
                MessageBox.Show("Server Not Found", "MLA", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                Me.Hide()
                Dim frm As New EvteTorMain
                frm.ShowDialog()
                ' Under Mono, the main window's Application.Exit ends only this modal loop, after
                ' disposing this form; the program then ends here (not a program that hosts this screen).
                If IsDisposed AndAlso Reflection.Assembly.GetEntryAssembly() Is GetType(frmDBChek).Assembly Then End
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Disposes this form before asking the application to exit.
    ''' </summary>
    Private Sub HoverGradientButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HoverGradientButton1.Click

        Me.Dispose()
        Application.Exit()
    End Sub
    ''' <summary>
    ''' Each focus and key-press handler for the four boxes follows the same pattern. It records the
    ''' target box in loginclick and opens the on-screen keypad modally unless kepadon says one is
    ''' already open. Once the keypad closes, it starts Timer1 so the typed text is copied on the
    ''' next tick.
    ''' </summary>
    Private Sub txtServername_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtServername.KeyPress

        Try
            loginclick = 1
            ' kepadon stays True until Timer1_Tick clears it, so a GotFocus and a KeyPress on the
            ' same box cannot open two keypads one after the other.
            If kepadon = False Then
                kepadon = True

                Dim obj As New frmMLAKeyPad
                obj.ShowDialog()
                Timer1.Enabled = True
                Timer1.Start()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtServername_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtServername.GotFocus
        Try
            loginclick = 1
            If kepadon = False Then
                kepadon = True

                Dim obj As New frmMLAKeyPad
                obj.ShowDialog()
                Timer1.Enabled = True
                Timer1.Start()
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Runs once per keypad session and then stops itself. Example: after the password box opened
    ''' the keypad, loginclick is 4, so a non-empty keyPadText is written to txtpassword. It is then
    ''' cleared so it cannot be copied again into another box.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If keyPadText = "" Then
            ' The keypad closed with nothing typed, so only the guard is reset and the box keeps
            ' its text.
            kepadon = False
        Else
            If loginclick = 1 Then
                txtServername.Text = keyPadText
            ElseIf loginclick = 2 Then
                txtDataBasename.Text = keyPadText
            ElseIf loginclick = 3 Then
                txtusername.Text = keyPadText
            ElseIf loginclick = 4 Then
                txtpassword.Text = keyPadText
            End If
            keyPadText = ""
            kepadon = False
        End If
        Timer1.Enabled = False
        Timer1.Stop()
    End Sub

    ''' <summary>
    ''' Same pattern as the server box, with loginclick 2 so the tick fills the database box.
    ''' </summary>
    Private Sub txtDataBasename_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDataBasename.GotFocus
        Try
            loginclick = 2
            If kepadon = False Then
                kepadon = True

                Dim obj As New frmMLAKeyPad
                obj.ShowDialog()
                Timer1.Enabled = True
                Timer1.Start()

            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub txtDataBasename_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataBasename.KeyPress


        Try
            loginclick = 2
            If kepadon = False Then
                kepadon = True

                Dim obj As New frmMLAKeyPad
                obj.ShowDialog()
                Timer1.Enabled = True
                Timer1.Start()

            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern with loginclick 3, targeting the user name box.
    ''' </summary>
    Private Sub txtusername_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtusername.GotFocus
        Try
            loginclick = 3
            If kepadon = False Then
                kepadon = True

                Dim obj As New frmMLAKeyPad
                obj.ShowDialog()
                Timer1.Enabled = True
                Timer1.Start()

            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub txtusername_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtusername.KeyPress

        Try
            loginclick = 3
            If kepadon = False Then
                kepadon = True

                Dim obj As New frmMLAKeyPad
                obj.ShowDialog()
                Timer1.Enabled = True
                Timer1.Start()

            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern with loginclick 4, targeting the password box.
    ''' </summary>
    Private Sub txtpassword_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpassword.GotFocus


        Try
            loginclick = 4
            If kepadon = False Then
                kepadon = True

                Dim obj As New frmMLAKeyPad
                obj.ShowDialog()
                Timer1.Enabled = True
                Timer1.Start()

            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub txtpassword_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpassword.KeyPress

        Try
            loginclick = 4
            If kepadon = False Then
                kepadon = True

                Dim obj As New frmMLAKeyPad
                obj.ShowDialog()
                Timer1.Enabled = True
                Timer1.Start()

            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Saves the typed values to the settings file before testing them, so the next start pre-fills
    ''' these boxes even if the connection fails. The string that getConnectionStrings returns is
    ''' not used here.
    ''' </summary>
    Private Sub btnconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnconnect.Click

        Try
            Call getConnectionStrings()
            Dim Conn As New ConnectionClass
            Dim con As Odbc.OdbcConnection
            con = Conn.Conobj
            If CommanVariable.dbConChk = True Then
                MessageBox.Show("Server Not Found", "MLA", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                Me.Hide()
                Dim frm As New EvteTorMain
                frm.ShowDialog()
                If IsDisposed AndAlso Reflection.Assembly.GetEntryAssembly() Is GetType(frmDBChek).Assembly Then End
            End If
        Catch ex As Exception
            ' Also reports errors rethrown by getConnectionStrings, such as a settings file that
            ' cannot be written.
            MessageBox.Show(ex.Message, "MLA", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Reads StartupPath\dbConnString.txt, the same file getConnectionStrings writes, as server,
    ''' database, user name and password in that order.
    ''' </summary>
    Public Sub readDBSetting()
        Try

            Dim dbpath As String
            dbpath = System.Windows.Forms.Application.StartupPath

            dbpath = dbpath + "\"
            Dim filename As String = dbpath & "dbConnString.txt"
            Dim objReader As StreamReader
            objReader = File.OpenText(filename)
            Dim myvar As String = objReader.ReadToEnd()
            objReader.Close()
            objReader.Dispose()
            Dim Delimiter As String = ","
            ' The password is the rest of the line, commas included.
            Dim ss As String() = Split(myvar, Delimiter, 4)
            ' If the file has fewer than three commas, reading a missing part throws and is
            ' swallowed, leaving the boxes filled up to that point. A missing file leaves all four
            ' unchanged.
            txtServername.Text = ss(0)
            txtDataBasename.Text = ss(1)

            txtusername.Text = ss(2)
            ' Trim removes the line ending that WriteLine added. Example: "srv,db,sa,p,w" plus a
            ' newline gives ss(3) = "p,w" after trimming.
            txtpassword.Text = ss(3).Trim

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Writes the four trimmed values as one comma-separated line, replacing any earlier file. It
    ''' returns an ODBC SQL Server connection string built from the same values. Example: server
    ''' "srv ", database "db", user "sa" and password "x" give "Driver={SQL
    ''' Server};Server=srv;Database=db;Uid=sa;Pwd=x;".
    ''' </summary>
    Public Function getConnectionStrings() As String
        Try
            Dim str As String
            Dim objWriter As StreamWriter
            Dim dbpath As String

            dbpath = System.Windows.Forms.Application.StartupPath
            dbpath = dbpath + "\"
            str = dbpath & "dbConnString.txt"

            ' Both branches write the same line and return the same string; an existing file is
            ' only deleted first.
            If (File.Exists(str)) = True Then
                File.Delete(str)
                objWriter = New StreamWriter(str)
                objWriter.WriteLine(txtServername.Text.Trim & "," & txtDataBasename.Text.Trim & "," & txtusername.Text.Trim & "," & txtpassword.Text.Trim)
                objWriter.Close()

                Return "Driver={SQL Server};Server=" & txtServername.Text.Trim & ";Database=" & txtDataBasename.Text.Trim & ";Uid=" & txtusername.Text.Trim & ";Pwd=" & txtpassword.Text.Trim & ";"


            Else
                objWriter = New StreamWriter(str)
                objWriter.WriteLine(txtServername.Text.Trim & "," & txtDataBasename.Text.Trim & "," & txtusername.Text.Trim & "," & txtpassword.Text.Trim)

                objWriter.Close()
                Return "Driver={SQL Server};Server=" & txtServername.Text.Trim & ";Database=" & txtDataBasename.Text.Trim & ";Uid=" & txtusername.Text.Trim & ";Pwd=" & txtpassword.Text.Trim & ";"
            End If
        Catch ex As Exception
            ' Rethrowing keeps the original stack, and btnconnect_Click's handler shows the
            ' message.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Clears only the credentials; the server and database names stay for the next attempt.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        

        txtusername.Clear()
        txtpassword.Clear()
    End Sub
End Class
