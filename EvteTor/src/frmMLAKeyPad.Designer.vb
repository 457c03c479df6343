Partial Class frmMLAKeyPad
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents txtKeyed As System.Windows.Forms.TextBox
    Friend WithEvents pnlKeys As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnCaps As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.txtKeyed = New System.Windows.Forms.TextBox
        Me.pnlKeys = New System.Windows.Forms.FlowLayoutPanel
        Me.btnBack = New System.Windows.Forms.Button
        Me.btnCaps = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtKeyed
        '
        Me.txtKeyed.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold)
        Me.txtKeyed.Location = New System.Drawing.Point(12, 12)
        Me.txtKeyed.ReadOnly = True
        Me.txtKeyed.Size = New System.Drawing.Size(616, 35)
        Me.txtKeyed.TabStop = False
        '
        'pnlKeys
        '
        Me.pnlKeys.Location = New System.Drawing.Point(12, 56)
        Me.pnlKeys.Size = New System.Drawing.Size(616, 224)
        '
        'btnBack
        '
        Me.btnBack.Location = New System.Drawing.Point(12, 288)
        Me.btnBack.Size = New System.Drawing.Size(140, 48)
        Me.btnBack.Text = "Back"
        '
        'btnCaps
        '
        Me.btnCaps.Location = New System.Drawing.Point(168, 288)
        Me.btnCaps.Size = New System.Drawing.Size(140, 48)
        Me.btnCaps.Text = "abc"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(332, 288)
        Me.btnOK.Size = New System.Drawing.Size(140, 48)
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(488, 288)
        Me.btnCancel.Size = New System.Drawing.Size(140, 48)
        Me.btnCancel.Text = "Cancel"
        '
        'frmMLAKeyPad
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(163, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(640, 348)
        Me.Controls.Add(Me.txtKeyed)
        Me.Controls.Add(Me.pnlKeys)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnCaps)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmMLAKeyPad"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Key Pad"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
