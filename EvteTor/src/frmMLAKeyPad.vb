''' <summary>
''' The on-screen keypad of the settings screen. OK hands what was keyed to keyPadText; Cancel
''' leaves keyPadText empty.
''' </summary>
Public Class frmMLAKeyPad
    ''' <summary>
    ''' Each character becomes one button, in this order. Only the letters change under the Caps
    ''' key; digits and symbols are the same in both cases.
    ''' </summary>
    Private Const Keys As String = "1234567890QWERTYUIOPASDFGHJKLZXCVBNM.\_-"

    Public Sub New()
        InitializeComponent()
        For Each c As Char In Keys
            Dim key As New Button
            key.Text = c
            key.Size = New Size(54, 48)
            key.Font = New Font("Microsoft Sans Serif", 14.25!)
            AddHandler key.Click, AddressOf Key_Click
            pnlKeys.Controls.Add(key)
        Next
    End Sub

    Private Sub Key_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The key's current text is appended, so after switching to small letters a letter key
        ' types its small form.
        txtKeyed.Text &= CType(sender, Button).Text
    End Sub

    ' Switches the letter keys between capitals and small letters.
    Private Sub btnCaps_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCaps.Click
        ' btnCaps reads "abc" while the keys show capitals; clicking it makes them small and
        ' relabels it "ABC".
        Dim small As Boolean = btnCaps.Text = "abc"
        ' Every control in pnlKeys is cast to Button here, so the panel must hold only the key
        ' buttons.
        For Each key As Button In pnlKeys.Controls
            key.Text = If(small, key.Text.ToLower(), key.Text.ToUpper())
        Next
        btnCaps.Text = If(small, "ABC", "abc")
    End Sub

    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBack.Click
        If txtKeyed.Text.Length > 0 Then txtKeyed.Text = txtKeyed.Text.Substring(0, txtKeyed.Text.Length - 1)
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' The opener reads keyPadText after the keypad closes and puts it into the field that
        ' opened it.
        keyPadText = txtKeyed.Text
        Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        ' An empty keyPadText on Cancel leaves the opening field unchanged, as the screen tests
        ' show.
        keyPadText = ""
        Close()
    End Sub
End Class
