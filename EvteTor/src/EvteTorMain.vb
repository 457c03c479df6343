' Main window that fills its container, shows a running clock, and hosts the Gage R and R screen
' inside pnlButtom. On load and on the button clicks, CommanVariable.dbConChk is checked first;
' when it is True, "Server Not Found" is shown and nothing is hosted. btncolors swaps the hosted
' screen.
Imports System.Data.Odbc
Public Class EvteTorMain

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Dock = DockStyle.Fill

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub menuMLADetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CommanVariable.dbConChk = True Then
            MessageBox.Show("Server Not Found", "MLA", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Each click creates a new frmGageRandR instance.
        btncolors(1)

    End Sub
    Public Function btncolors(ByVal btnno As Integer)
        lblHeading.Text = "Gage R and R"
        Dim f As New frmGageRandR
        ' Clearing first keeps only one hosted screen in the panel at a time; the screen it held
        ' is disposed.
        While pnlButtom.Controls.Count > 0
            ' Disposing a control also removes it from its parent's collection, so Count drops and
            ' the loop ends.
            pnlButtom.Controls(0).Dispose()
        End While
        pnlButtom.Controls.Clear()
        Me.TopMost = False
        f.TopMost = False
        ' A Form must stop being top-level before it can be added to another control's collection,
        ' or the add throws.
        f.TopLevel = False
        pnlButtom.Controls.Add(f)
        f.Show()
    End Function

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The clock shows spaces around each hyphen and two spaces before the time.
        lblHeaderTime.Text = Format(Date.Now, "yyyy - MM - dd  HH:mm:ss")
    End Sub

    Private Sub EvteTorMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim conn As OdbcConnection
            Dim connClass As New ConnectionClass
            conn = connClass.Conobj
            ' The flag is read after the connection object is fetched; when it is True, the clock
            ' timer and the hosted screen never start.
            If CommanVariable.dbConChk Then
                MessageBox.Show("Server Not Found", "MLA", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            Timer1.Enabled = True
            Timer1.Start()
            btncolors(1)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "MLA", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub HoverGradientButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HoverGradientButton1.Click
        If MessageBox.Show("Do you want to Exit the Application ! ", "MLA", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' The form is disposed before the application exits.
            Dispose()
            System.Windows.Forms.Application.Exit()
        End If
    End Sub

    Private Sub btnGage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CommanVariable.dbConChk = True Then
            MessageBox.Show("Server Not Found", "MLA", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        btncolors(7)

    End Sub
    Private Sub EvteTorMain_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Me.Dispose()
        System.Windows.Forms.Application.Exit()
    End Sub
    Private Sub btnPareto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPareto.Click
        btncolors(1)
    End Sub
End Class
