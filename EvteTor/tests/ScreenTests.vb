Imports System.IO
Imports System.Text.RegularExpressions
Imports Xunit

Public Class ScreenTests

    Private Function IsMessage(ByVal F As Form) As Boolean
        ' The program's message boxes carry the caption "MLA", so this picks them out among the
        ' open forms.
        Return F.Text = "MLA"
    End Function

    <Fact>
    Public Sub StartFillsTheSettingsAndOpensTheMainWindow()
        UseServer()
        Dim Main As EvteTorMain = Nothing
        ' Main is checked right after Show with no pumping. So the main window is opened and
        ' closed within Show, whose own message loop lets the timer tick.
        Dim Watch As Timer = WhenOpen(Function(F) TypeOf F Is EvteTorMain, Sub(F)
                                                                            Main = CType(F, EvteTorMain)
                                                                            F.Close()
                                                                        End Sub)
        Dim Settings As New frmDBChek
        Settings.Show()
        Watch.Dispose()
        Assert.NotNull(Main)
        ' The four fields come from the settings file that UseServer wrote.
        Assert.Equal("127.0.0.1", Settings.txtServername.Text)
        Assert.Equal(Database, Settings.txtDataBasename.Text)
        Assert.Equal("sa", Settings.txtusername.Text)
        Assert.Equal("sa", Settings.txtpassword.Text)
        Assert.False(CommanVariable.dbConChk)
        Settings.Dispose()
    End Sub

    <Fact>
    Public Sub WithNoServerTheSettingsScreenSaysServerNotFoundAndStays()
        UseServer("127.0.0.2")
        Dim Said As Boolean = False
        Dim Watch As Timer = WhenOpen(AddressOf IsMessage, Sub(F)
                                                             Said = True
                                                             F.Close()
                                                         End Sub)
        Dim Settings As New frmDBChek
        Try
            Settings.Show()
            ' Pumping lets the timer see the failure message; it stops as soon as the message is
            ' closed, or after 5 seconds.
            Pump(5, Function() Said)
            Assert.True(Said)
            Assert.True(CommanVariable.dbConChk)
            Assert.True(Settings.Visible)
            Assert.Equal("127.0.0.2", Settings.txtServername.Text)

            ' Connect saves the four fields and connects with them.
            Settings.txtServername.Text = "127.0.0.1"
            Dim Main As Form = Nothing
            Watch = WhenOpen(Function(F) TypeOf F Is EvteTorMain, Sub(F)
                                                                     Main = F
                                                                     F.Close()
                                                                 End Sub)
            Settings.btnconnect.PerformClick()
            Assert.NotNull(Main)
            Assert.False(CommanVariable.dbConChk)
            ' Connect writes the four fields back to the settings file before opening the main
            ' window.
            Assert.Equal("127.0.0.1," & Database & ",sa,sa", File.ReadAllText(SettingsFile).Trim())

            ' Clear empties user name and password only; Exit ends the screen.
            Settings.btnClear.PerformClick()
            Assert.Equal("", Settings.txtusername.Text)
            Assert.Equal("", Settings.txtpassword.Text)
            Assert.Equal(Database, Settings.txtDataBasename.Text)
            ' HoverGradientButton1 is the screen's Exit button; the screen is disposed after it.
            Settings.HoverGradientButton1.PerformClick()
            Assert.True(Settings.IsDisposed)
        Finally
            ' Finally disposes the screens and restores the working server even when an assertion
            ' fails.
            Watch.Dispose()
            Settings.Dispose()
            UseServer()
        End Try
    End Sub

    <Fact>
    Public Sub TheKeypadPutsWhatIsKeyedIntoTheFieldThatOpenedIt()
        UseServer("127.0.0.2")
        Dim Watch As Timer = WhenOpen(AddressOf IsMessage, Sub(F) F.Close())
        Dim Settings As New frmDBChek
        Try
            Settings.Show()
            ' The timer stops itself when it acts, so Enabled turning False means the failure
            ' message was closed.
            Pump(5, Function() Not Watch.Enabled)
            Dim Keyed As Boolean = False
            Watch = WhenOpen(Function(F) TypeOf F Is frmMLAKeyPad, Sub(F)
                                                                      ' These keys type DB\_-.1X, and Back drops the X.
                                                                      ' "abc" switches the letters to small, so the next
                                                                      ' press must find the small "s" button; Press
                                                                      ' searches child controls recursively by text.
                                                                      For Each K As String In New String() {"D", "B", "\", "_", "-", ".", "1", "X", "Back", "abc", "s", "OK"}
                                                                          Assert.True(Press(F, K), K)
                                                                      Next
                                                                      Keyed = True
                                                                  End Sub)
            ' Focusing the field opens the keypad, which the timer then drives.
            Settings.txtDataBasename.Focus()
            Pump(5, Function() Keyed AndAlso Settings.txtDataBasename.Text <> Database)
            Assert.Equal("DB\_-.1s", Settings.txtDataBasename.Text)

            ' Cancel leaves the field as it was.
            Watch = WhenOpen(Function(F) TypeOf F Is frmMLAKeyPad, Sub(F) Press(F, "Cancel"))
            Settings.txtusername.Focus()
            Pump(2)
            Assert.Equal("sa", Settings.txtusername.Text)
            ' Cancel leaves keyPadText empty, and the field keeps "sa".
            Assert.Equal("", CommanVariable.keyPadText)
        Finally
            Watch.Dispose()
            Settings.Dispose()
            UseServer()
        End Try
    End Sub

    <Fact>
    Public Sub TheMainWindowShowsTheClockHostsOneGageScreenAndAsksBeforeExit()
        UseServer()
        Dim Main As New EvteTorMain
        Try
            Main.Show()
            Pump(1.5)
            Dim Shown As String = Main.lblHeaderTime.Text
            ' The clock text is four-digit year, month and day joined by " - ", then two spaces
            ' and the time. After another 1.5 seconds it must have changed.
            Assert.Matches("^\d{4} - \d{2} - \d{2}  \d{2}:\d{2}:\d{2}$", Shown)
            Pump(1.5)
            Assert.NotEqual(Shown, Main.lblHeaderTime.Text)
            Main.btnPareto.PerformClick()
            ' btnPareto puts the Gage screen alone into the bottom panel and sets the heading.
            Assert.Equal(1, Main.pnlButtom.Controls.Count)
            Assert.IsType(Of frmGageRandR)(Main.pnlButtom.Controls(0))
            Assert.Equal("Gage R and R", Main.lblHeading.Text)

            Dim Asked As Boolean = False
            Dim Watch As Timer = WhenOpen(AddressOf IsMessage, Sub(F)
                                                                 Asked = True
                                                                 Press(F, "No")
                                                             End Sub)
            ' Exit asks in an "MLA" message. Answering No keeps the main window open.
            Main.HoverGradientButton1.PerformClick()
            Watch.Dispose()
            Assert.True(Asked)
            Assert.False(Main.IsDisposed)
        Finally
            Main.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ExitAndYesOnTheMainWindowEndTheProgram()
        UseServer()
        ' The program runs as its own process, so its windows can only be reached through xdotool
        ' in ClickWindow.
        Dim Program As Process = Process.Start("mono", """" & Path.Combine(Application.StartupPath, "EvteTor.exe") & """")
        Try
            Assert.True(ClickWindow("Exit", 29, 25))
            Assert.True(ClickWindow("Yes", 10, 10))
            Assert.True(Program.WaitForExit(10000))
        Finally
            ' Killing a program still running keeps it from outliving the test.
            If Not Program.HasExited Then Program.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub GageScreenListsPointsAndEnginesAndStudiesTheLoadedReadings()
        For Each Reading As Object() In New Object()() {New Object() {"G1", 1.01}, New Object() {"G1", 1.03}, New Object() {"G2", 1.2}, New Object() {"G2", 1.24}}
            Run("insert into tbRepeatHeadHeight (engnum, dbdate, EXHEAD1) values (?, ?, ?)", Reading(0), DateTime.Now, Reading(1))
        Next
        Dim Screen As New frmGageRandR
        Try
            Screen.Show()
            ' Index 4 is "Head height", so the points come from tbRepeatHeadHeight with list type
            ' 2, 16 of them.
            Screen.lstParts.SelectedIndex = 4
            Assert.Equal(16, Screen.lstPoints.Items.Count)
            Assert.Equal("EXHEAD1", Screen.lstPoints.Items(0))
            Assert.Equal(New Object() {"G2", "G1"}, Screen.lstEngines.Items.Cast(Of Object).ToArray())
            Screen.lstPoints.SelectedIndex = 0
            ' Only G2 is checked, so Study gets a single engine and returns Nothing, which leaves
            ' the figures blank.
            Screen.lstEngines.SetItemChecked(0, True)
            Screen.btnLoad.PerformClick()
            ' One engine: the readings show, the figures stay empty.
            Assert.Equal(2, CType(Screen.grdReadings.DataSource, DataTable).Rows.Count)
            Assert.Equal("", Screen.txtEV.Text)
            Screen.lstEngines.SetItemChecked(1, True)
            Screen.btnLoad.PerformClick()
            Dim Grid As DataTable = CType(Screen.grdReadings.DataSource, DataTable)
            ' Columns follow the order the engines were checked, G2 then G1.
            Assert.Equal("G1", Grid.Columns(1).ColumnName)
            Assert.Equal(1.24, Grid.Rows(0)("G2"))
            Assert.Equal("0.0224", Screen.txtEV.Text)
            Assert.Equal("0.1414", Screen.txtPV.Text)
            Assert.Equal("0.1432", Screen.txtTV.Text)
            Assert.Equal("15.62", Screen.txtGRR.Text)
        Finally
            Screen.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub StudyNeedsTwoEnginesWithTwoReadingsEach()
        ' A single engine, or an engine with one reading, gives Nothing. Identical readings give
        ' TV 0.
        Assert.Null(frmGageRandR.Study(New List(Of Double)() {New List(Of Double)({1.0, 2.0})}))
        Assert.Null(frmGageRandR.Study(New List(Of Double)() {New List(Of Double)({1.0, 2.0}), New List(Of Double)({3.0})}))
        Dim Same As Double() = frmGageRandR.Study(New List(Of Double)() {New List(Of Double)({1.0, 1.0}), New List(Of Double)({1.0, 1.0})})
        Assert.Equal(0, Same(2))
    End Sub
End Class
