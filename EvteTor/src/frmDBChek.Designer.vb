Partial Class frmDBChek
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents HoverGradientButton1 As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents btnconnect As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents txtServername As System.Windows.Forms.TextBox
    Friend WithEvents txtusername As System.Windows.Forms.TextBox
    Friend WithEvents txtpassword As System.Windows.Forms.TextBox
    Friend WithEvents txtDataBasename As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnClear As Lybra.Forms.Controls.HoverGradientButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDBChek))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.txtServername = New System.Windows.Forms.TextBox
        Me.txtusername = New System.Windows.Forms.TextBox
        Me.txtpassword = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnconnect = New Lybra.Forms.Controls.HoverGradientButton
        Me.HoverGradientButton1 = New Lybra.Forms.Controls.HoverGradientButton
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtDataBasename = New System.Windows.Forms.TextBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.btnClear = New Lybra.Forms.Controls.HoverGradientButton
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Location = New System.Drawing.Point(-1, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(685, 28)
        Me.Panel1.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(173, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(240, 25)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "SQL Server Settings"
        '
        'Panel2
        '
        Me.Panel2.BackgroundImage = CType(resources.GetObject("Panel2.BackgroundImage"), System.Drawing.Image)
        Me.Panel2.Location = New System.Drawing.Point(-4, 310)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(724, 28)
        Me.Panel2.TabIndex = 2
        '
        'Panel4
        '
        Me.Panel4.BackgroundImage = CType(resources.GetObject("Panel4.BackgroundImage"), System.Drawing.Image)
        Me.Panel4.Location = New System.Drawing.Point(685, 28)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(29, 282)
        Me.Panel4.TabIndex = 4
        '
        'Panel3
        '
        Me.Panel3.BackgroundImage = CType(resources.GetObject("Panel3.BackgroundImage"), System.Drawing.Image)
        Me.Panel3.Location = New System.Drawing.Point(-1, 27)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(29, 283)
        Me.Panel3.TabIndex = 5
        '
        'txtServername
        '
        Me.txtServername.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtServername.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServername.Location = New System.Drawing.Point(326, 46)
        Me.txtServername.MaxLength = 50
        Me.txtServername.Name = "txtServername"
        Me.txtServername.Size = New System.Drawing.Size(308, 35)
        Me.txtServername.TabIndex = 2
        Me.txtServername.Text = "DBHOST\SQLEXPRESS1"
        '
        'txtusername
        '
        Me.txtusername.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtusername.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtusername.Location = New System.Drawing.Point(326, 139)
        Me.txtusername.MaxLength = 50
        Me.txtusername.Name = "txtusername"
        Me.txtusername.Size = New System.Drawing.Size(308, 35)
        Me.txtusername.TabIndex = 4
        '
        'txtpassword
        '
        Me.txtpassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpassword.Location = New System.Drawing.Point(326, 185)
        Me.txtpassword.MaxLength = 50
        Me.txtpassword.Name = "txtpassword"
        Me.txtpassword.Size = New System.Drawing.Size(308, 35)
        Me.txtpassword.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(67, 52)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(231, 26)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Server Name  "
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(67, 191)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(231, 25)
        Me.Label2.TabIndex = 56
        Me.Label2.Text = "Password "
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(67, 144)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(231, 26)
        Me.Label3.TabIndex = 57
        Me.Label3.Text = "User Name "
        '
        'btnconnect
        '
        Me.btnconnect.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.btnconnect.BorderHover = True
        Me.btnconnect.BorderHoverColor = System.Drawing.Color.SteelBlue
        Me.btnconnect.BorderNormal = True
        Me.btnconnect.BorderSelectedColor = System.Drawing.Color.Red
        Me.btnconnect.ClickColor1 = System.Drawing.Color.LightGray
        Me.btnconnect.ClickColor2 = System.Drawing.Color.WhiteSmoke
        Me.btnconnect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnconnect.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnconnect.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnconnect.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnconnect.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(137, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.btnconnect.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.btnconnect.HoverForeColor = System.Drawing.Color.Empty
        Me.btnconnect.Location = New System.Drawing.Point(38, 241)
        Me.btnconnect.Name = "btnconnect"
        Me.btnconnect.Size = New System.Drawing.Size(202, 52)
        Me.btnconnect.TabIndex = 6
        Me.btnconnect.Text = "Connect"
        Me.btnconnect.ToolTipActive = True
        Me.btnconnect.ToolTipText = "Datbase Connection"
        '
        'HoverGradientButton1
        '
        Me.HoverGradientButton1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.HoverGradientButton1.BorderHover = True
        Me.HoverGradientButton1.BorderHoverColor = System.Drawing.Color.SteelBlue
        Me.HoverGradientButton1.BorderNormal = True
        Me.HoverGradientButton1.BorderSelectedColor = System.Drawing.Color.Red
        Me.HoverGradientButton1.ClickColor1 = System.Drawing.Color.LightGray
        Me.HoverGradientButton1.ClickColor2 = System.Drawing.Color.WhiteSmoke
        Me.HoverGradientButton1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HoverGradientButton1.DialogResult = System.Windows.Forms.DialogResult.None
        Me.HoverGradientButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HoverGradientButton1.ForeColor = System.Drawing.Color.MidnightBlue
        Me.HoverGradientButton1.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(137, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.HoverGradientButton1.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.HoverGradientButton1.HoverForeColor = System.Drawing.Color.Empty
        Me.HoverGradientButton1.Location = New System.Drawing.Point(461, 241)
        Me.HoverGradientButton1.Name = "HoverGradientButton1"
        Me.HoverGradientButton1.Size = New System.Drawing.Size(201, 52)
        Me.HoverGradientButton1.TabIndex = 7
        Me.HoverGradientButton1.Text = "Exit"
        Me.HoverGradientButton1.ToolTipActive = True
        Me.HoverGradientButton1.ToolTipText = "Exit"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(67, 103)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(231, 26)
        Me.Label4.TabIndex = 61
        Me.Label4.Text = "DataBase Name "
        '
        'txtDataBasename
        '
        Me.txtDataBasename.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDataBasename.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataBasename.Location = New System.Drawing.Point(326, 94)
        Me.txtDataBasename.MaxLength = 50
        Me.txtDataBasename.Name = "txtDataBasename"
        Me.txtDataBasename.Size = New System.Drawing.Size(308, 35)
        Me.txtDataBasename.TabIndex = 3
        Me.txtDataBasename.Text = "MLA"
        '
        'Timer1
        '
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(317, 43)
        Me.TextBox1.MaxLength = 50
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(0, 35)
        Me.TextBox1.TabIndex = 1
        '
        'btnClear
        '
        Me.btnClear.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.btnClear.BorderHover = True
        Me.btnClear.BorderHoverColor = System.Drawing.Color.SteelBlue
        Me.btnClear.BorderNormal = True
        Me.btnClear.BorderSelectedColor = System.Drawing.Color.Red
        Me.btnClear.ClickColor1 = System.Drawing.Color.LightGray
        Me.btnClear.ClickColor2 = System.Drawing.Color.WhiteSmoke
        Me.btnClear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClear.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClear.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnClear.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(137, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.btnClear.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.btnClear.HoverForeColor = System.Drawing.Color.Empty
        Me.btnClear.Location = New System.Drawing.Point(250, 241)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(201, 52)
        Me.btnClear.TabIndex = 62
        Me.btnClear.Text = "Clear"
        Me.btnClear.ToolTipActive = True
        Me.btnClear.ToolTipText = "Clear"
        '
        'frmDBChek
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(163, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(680, 312)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtDataBasename)
        Me.Controls.Add(Me.txtpassword)
        Me.Controls.Add(Me.txtusername)
        Me.Controls.Add(Me.txtServername)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.HoverGradientButton1)
        Me.Controls.Add(Me.btnconnect)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDBChek"
        Me.Text = "contact@mail.example"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
