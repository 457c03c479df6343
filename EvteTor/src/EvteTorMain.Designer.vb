Partial Class EvteTorMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Required by the Windows Form Designer
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents HoverButtonBand1 As Lybra.Forms.Controls.HoverButtonBand
    Friend WithEvents lblHeaderTime As System.Windows.Forms.Label
    Friend WithEvents lbltelstar As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents pnlButtom As System.Windows.Forms.Panel
    Friend WithEvents lblHeading As System.Windows.Forms.Label
    Friend WithEvents btnPareto As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents HoverGradientButton1 As Lybra.Forms.Controls.HoverGradientButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EvteTorMain))
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.lblHeading = New System.Windows.Forms.Label
        Me.lblHeaderTime = New System.Windows.Forms.Label
        Me.lbltelstar = New System.Windows.Forms.Label
        Me.HoverButtonBand1 = New Lybra.Forms.Controls.HoverButtonBand
        Me.HoverGradientButton1 = New Lybra.Forms.Controls.HoverGradientButton
        Me.btnPareto = New Lybra.Forms.Controls.HoverGradientButton
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlButtom = New System.Windows.Forms.Panel
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.HoverButtonBand1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(137, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Controls.Add(Me.HoverButtonBand1)
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1229, 82)
        Me.Panel3.TabIndex = 3
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackgroundImage = CType(resources.GetObject("Panel4.BackgroundImage"), System.Drawing.Image)
        Me.Panel4.Controls.Add(Me.lblHeading)
        Me.Panel4.Controls.Add(Me.lblHeaderTime)
        Me.Panel4.Controls.Add(Me.lbltelstar)
        Me.Panel4.Cursor = System.Windows.Forms.Cursors.Cross
        Me.Panel4.Location = New System.Drawing.Point(0, 55)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1231, 26)
        Me.Panel4.TabIndex = 7
        '
        'lblHeading
        '
        Me.lblHeading.BackColor = System.Drawing.Color.Transparent
        Me.lblHeading.Cursor = System.Windows.Forms.Cursors.Cross
        Me.lblHeading.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeading.ForeColor = System.Drawing.Color.White
        Me.lblHeading.Location = New System.Drawing.Point(369, 0)
        Me.lblHeading.Name = "lblHeading"
        Me.lblHeading.Size = New System.Drawing.Size(230, 25)
        Me.lblHeading.TabIndex = 2
        Me.lblHeading.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHeaderTime
        '
        Me.lblHeaderTime.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderTime.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderTime.ForeColor = System.Drawing.Color.White
        Me.lblHeaderTime.Location = New System.Drawing.Point(640, 1)
        Me.lblHeaderTime.Name = "lblHeaderTime"
        Me.lblHeaderTime.Size = New System.Drawing.Size(250, 25)
        Me.lblHeaderTime.TabIndex = 1
        Me.lblHeaderTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbltelstar
        '
        Me.lbltelstar.BackColor = System.Drawing.Color.Transparent
        Me.lbltelstar.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltelstar.ForeColor = System.Drawing.Color.White
        Me.lbltelstar.Location = New System.Drawing.Point(0, 0)
        Me.lbltelstar.Name = "lbltelstar"
        Me.lbltelstar.Size = New System.Drawing.Size(375, 25)
        Me.lbltelstar.TabIndex = 0
        Me.lbltelstar.Text = "Sample Author / author@mail.example"
        Me.lbltelstar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'HoverButtonBand1
        '
        Me.HoverButtonBand1.Controls.Add(Me.HoverGradientButton1)
        Me.HoverButtonBand1.Controls.Add(Me.btnPareto)
        Me.HoverButtonBand1.Dock = System.Windows.Forms.DockStyle.Top
        Me.HoverButtonBand1.Location = New System.Drawing.Point(0, 0)
        Me.HoverButtonBand1.Name = "HoverButtonBand1"
        Me.HoverButtonBand1.Size = New System.Drawing.Size(1229, 54)
        Me.HoverButtonBand1.TabIndex = 38
        '
        'HoverGradientButton1
        '
        Me.HoverGradientButton1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HoverGradientButton1.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.HoverGradientButton1.BackColor1 = System.Drawing.Color.LightGoldenrodYellow
        Me.HoverGradientButton1.BackColor2 = System.Drawing.Color.YellowGreen
        Me.HoverGradientButton1.BorderHover = True
        Me.HoverGradientButton1.BorderHoverColor = System.Drawing.Color.Black
        Me.HoverGradientButton1.BorderNormal = True
        Me.HoverGradientButton1.BorderNormalColor = System.Drawing.Color.Black
        Me.HoverGradientButton1.BorderSelectedColor = System.Drawing.Color.Black
        Me.HoverGradientButton1.ClickColor1 = System.Drawing.Color.OrangeRed
        Me.HoverGradientButton1.ClickColor2 = System.Drawing.Color.WhiteSmoke
        Me.HoverGradientButton1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HoverGradientButton1.DialogResult = System.Windows.Forms.DialogResult.None
        Me.HoverGradientButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HoverGradientButton1.ForeColor = System.Drawing.Color.White
        Me.HoverGradientButton1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal
        Me.HoverGradientButton1.HoverColor1 = System.Drawing.Color.Orange
        Me.HoverGradientButton1.HoverColor2 = System.Drawing.Color.Gold
        Me.HoverGradientButton1.HoverForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.HoverGradientButton1.Location = New System.Drawing.Point(895, 3)
        Me.HoverGradientButton1.Name = "HoverGradientButton1"
        Me.HoverGradientButton1.SelectedColor1 = System.Drawing.Color.DarkRed
        Me.HoverGradientButton1.SelectedColor2 = System.Drawing.Color.Red
        Me.HoverGradientButton1.SelectedHoverColor1 = System.Drawing.Color.LightCoral
        Me.HoverGradientButton1.SelectedHoverColor2 = System.Drawing.Color.DarkSalmon
        Me.HoverGradientButton1.Size = New System.Drawing.Size(58, 50)
        Me.HoverGradientButton1.TabIndex = 12
        Me.HoverGradientButton1.Text = "Exit"
        Me.HoverGradientButton1.ToolTipActive = True
        Me.HoverGradientButton1.ToolTipText = "Exit"
        '
        'btnPareto
        '
        Me.btnPareto.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPareto.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.btnPareto.BorderHover = True
        Me.btnPareto.BorderHoverColor = System.Drawing.Color.SteelBlue
        Me.btnPareto.BorderNormal = True
        Me.btnPareto.BorderSelectedColor = System.Drawing.Color.Red
        Me.btnPareto.ClickColor1 = System.Drawing.Color.LightGray
        Me.btnPareto.ClickColor2 = System.Drawing.Color.WhiteSmoke
        Me.btnPareto.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPareto.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnPareto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPareto.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnPareto.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(137, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.btnPareto.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.btnPareto.HoverForeColor = System.Drawing.Color.Empty
        Me.btnPareto.Location = New System.Drawing.Point(3, 1)
        Me.btnPareto.Name = "btnPareto"
        Me.btnPareto.Size = New System.Drawing.Size(113, 52)
        Me.btnPareto.TabIndex = 11
        Me.btnPareto.Text = "Gage R & R"
        Me.btnPareto.ToolTipActive = True
        Me.btnPareto.ToolTipText = "Pareto Chart"
        '
        'pnlButtom
        '
        Me.pnlButtom.BackColor = System.Drawing.Color.FromArgb(CType(CType(163, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.pnlButtom.Location = New System.Drawing.Point(-2, 78)
        Me.pnlButtom.Name = "pnlButtom"
        Me.pnlButtom.Size = New System.Drawing.Size(1228, 775)
        Me.pnlButtom.TabIndex = 4
        '
        'EvteTorMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(163, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1014, 735)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.pnlButtom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "EvteTorMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gage R&R"
        Me.TopMost = True
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.HoverButtonBand1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
