Partial Class frmGageRandR
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents lblPart As System.Windows.Forms.Label
    Friend WithEvents lstParts As System.Windows.Forms.ListBox
    Friend WithEvents lblPoint As System.Windows.Forms.Label
    Friend WithEvents lstPoints As System.Windows.Forms.ListBox
    Friend WithEvents lblEngine As System.Windows.Forms.Label
    Friend WithEvents lstEngines As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnLoad As System.Windows.Forms.Button
    Friend WithEvents grdReadings As System.Windows.Forms.DataGridView
    Friend WithEvents lblEV As System.Windows.Forms.Label
    Friend WithEvents txtEV As System.Windows.Forms.TextBox
    Friend WithEvents lblPV As System.Windows.Forms.Label
    Friend WithEvents txtPV As System.Windows.Forms.TextBox
    Friend WithEvents lblTV As System.Windows.Forms.Label
    Friend WithEvents txtTV As System.Windows.Forms.TextBox
    Friend WithEvents lblGRR As System.Windows.Forms.Label
    Friend WithEvents txtGRR As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblPart = New System.Windows.Forms.Label
        Me.lstParts = New System.Windows.Forms.ListBox
        Me.lblPoint = New System.Windows.Forms.Label
        Me.lstPoints = New System.Windows.Forms.ListBox
        Me.lblEngine = New System.Windows.Forms.Label
        Me.lstEngines = New System.Windows.Forms.CheckedListBox
        Me.btnLoad = New System.Windows.Forms.Button
        Me.grdReadings = New System.Windows.Forms.DataGridView
        Me.lblEV = New System.Windows.Forms.Label
        Me.txtEV = New System.Windows.Forms.TextBox
        Me.lblPV = New System.Windows.Forms.Label
        Me.txtPV = New System.Windows.Forms.TextBox
        Me.lblTV = New System.Windows.Forms.Label
        Me.txtTV = New System.Windows.Forms.TextBox
        Me.lblGRR = New System.Windows.Forms.Label
        Me.txtGRR = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'lblPart
        '
        Me.lblPart.Location = New System.Drawing.Point(12, 12)
        Me.lblPart.Name = "lblPart"
        Me.lblPart.Size = New System.Drawing.Size(200, 24)
        Me.lblPart.Text = "Part"
        '
        'lstParts
        '
        Me.lstParts.Location = New System.Drawing.Point(12, 40)
        Me.lstParts.Name = "lstParts"
        Me.lstParts.Size = New System.Drawing.Size(200, 160)
        '
        'lblPoint
        '
        Me.lblPoint.Location = New System.Drawing.Point(224, 12)
        Me.lblPoint.Name = "lblPoint"
        Me.lblPoint.Size = New System.Drawing.Size(200, 24)
        Me.lblPoint.Text = "Measuring point"
        '
        'lstPoints
        '
        Me.lstPoints.Location = New System.Drawing.Point(224, 40)
        Me.lstPoints.Name = "lstPoints"
        Me.lstPoints.Size = New System.Drawing.Size(200, 160)
        '
        'lblEngine
        '
        Me.lblEngine.Location = New System.Drawing.Point(436, 12)
        Me.lblEngine.Name = "lblEngine"
        Me.lblEngine.Size = New System.Drawing.Size(200, 24)
        Me.lblEngine.Text = "Engines"
        '
        'lstEngines
        '
        Me.lstEngines.Location = New System.Drawing.Point(436, 40)
        Me.lstEngines.Name = "lstEngines"
        Me.lstEngines.Size = New System.Drawing.Size(200, 160)
        Me.lstEngines.CheckOnClick = True
        '
        'btnLoad
        '
        Me.btnLoad.Location = New System.Drawing.Point(648, 40)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(120, 52)
        Me.btnLoad.Text = "Load"
        '
        'grdReadings
        '
        Me.grdReadings.Location = New System.Drawing.Point(12, 212)
        Me.grdReadings.Name = "grdReadings"
        Me.grdReadings.Size = New System.Drawing.Size(1000, 380)
        Me.grdReadings.ReadOnly = True
        Me.grdReadings.AllowUserToAddRows = False
        '
        'lblEV
        '
        Me.lblEV.Location = New System.Drawing.Point(12, 604)
        Me.lblEV.Name = "lblEV"
        Me.lblEV.Size = New System.Drawing.Size(60, 24)
        Me.lblEV.Text = "EV"
        '
        'txtEV
        '
        Me.txtEV.Location = New System.Drawing.Point(72, 601)
        Me.txtEV.Name = "txtEV"
        Me.txtEV.Size = New System.Drawing.Size(150, 24)
        Me.txtEV.ReadOnly = True
        '
        'lblPV
        '
        Me.lblPV.Location = New System.Drawing.Point(240, 604)
        Me.lblPV.Name = "lblPV"
        Me.lblPV.Size = New System.Drawing.Size(60, 24)
        Me.lblPV.Text = "PV"
        '
        'txtPV
        '
        Me.txtPV.Location = New System.Drawing.Point(300, 601)
        Me.txtPV.Name = "txtPV"
        Me.txtPV.Size = New System.Drawing.Size(150, 24)
        Me.txtPV.ReadOnly = True
        '
        'lblTV
        '
        Me.lblTV.Location = New System.Drawing.Point(468, 604)
        Me.lblTV.Name = "lblTV"
        Me.lblTV.Size = New System.Drawing.Size(60, 24)
        Me.lblTV.Text = "TV"
        '
        'txtTV
        '
        Me.txtTV.Location = New System.Drawing.Point(528, 601)
        Me.txtTV.Name = "txtTV"
        Me.txtTV.Size = New System.Drawing.Size(150, 24)
        Me.txtTV.ReadOnly = True
        '
        'lblGRR
        '
        Me.lblGRR.Location = New System.Drawing.Point(696, 604)
        Me.lblGRR.Name = "lblGRR"
        Me.lblGRR.Size = New System.Drawing.Size(60, 24)
        Me.lblGRR.Text = "%GRR"
        '
        'txtGRR
        '
        Me.txtGRR.Location = New System.Drawing.Point(756, 601)
        Me.txtGRR.Name = "txtGRR"
        Me.txtGRR.Size = New System.Drawing.Size(150, 24)
        Me.txtGRR.ReadOnly = True
        '
        'frmGageRandR
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(163, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1024, 690)
        Me.Controls.Add(Me.lblPart)
        Me.Controls.Add(Me.lstParts)
        Me.Controls.Add(Me.lblPoint)
        Me.Controls.Add(Me.lstPoints)
        Me.Controls.Add(Me.lblEngine)
        Me.Controls.Add(Me.lstEngines)
        Me.Controls.Add(Me.btnLoad)
        Me.Controls.Add(Me.grdReadings)
        Me.Controls.Add(Me.lblEV)
        Me.Controls.Add(Me.txtEV)
        Me.Controls.Add(Me.lblPV)
        Me.Controls.Add(Me.txtPV)
        Me.Controls.Add(Me.lblTV)
        Me.Controls.Add(Me.txtTV)
        Me.Controls.Add(Me.lblGRR)
        Me.Controls.Add(Me.txtGRR)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmGageRandR"
        Me.Text = "Gage R and R"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
