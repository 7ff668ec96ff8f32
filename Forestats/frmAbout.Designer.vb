Partial Class frmAbout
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

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblStats As System.Windows.Forms.Label
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents itmClose As System.Windows.Forms.MenuItem
    Friend WithEvents pctLogo As System.Windows.Forms.PictureBox
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAbout))
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblStats = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.itmClose = New System.Windows.Forms.MenuItem
        Me.pctLogo = New System.Windows.Forms.PictureBox
        Me.lblMsg = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblVersion
        '
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.Location = New System.Drawing.Point(304, 432)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(176, 24)
        Me.lblVersion.TabIndex = 6
        Me.lblVersion.Text = "Version x.x"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStats
        '
        Me.lblStats.BackColor = System.Drawing.Color.Transparent
        Me.lblStats.Font = New System.Drawing.Font("Microsoft Sans Serif", 32, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStats.ForeColor = System.Drawing.Color.Red
        Me.lblStats.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblStats.Location = New System.Drawing.Point(24, 416)
        Me.lblStats.Name = "lblStats"
        Me.lblStats.Size = New System.Drawing.Size(232, 56)
        Me.lblStats.TabIndex = 5
        Me.lblStats.Text = "ForeSTats"
        Me.lblStats.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.itmClose})
        '
        'itmClose
        '
        Me.itmClose.Index = 0
        Me.itmClose.Text = "C&lose"
        '
        'pctLogo
        '
        Me.pctLogo.BackgroundImage = CType(resources.GetObject("pctLogo.BackgroundImage"), System.Drawing.Image)
        Me.pctLogo.Image = CType(resources.GetObject("pctLogo.Image"), System.Drawing.Image)
        Me.pctLogo.Location = New System.Drawing.Point(0, 0)
        Me.pctLogo.Name = "pctLogo"
        Me.pctLogo.Size = New System.Drawing.Size(616, 400)
        Me.pctLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctLogo.TabIndex = 7
        Me.pctLogo.TabStop = False
        '
        'lblMsg
        '
        Me.lblMsg.Location = New System.Drawing.Point(544, 448)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(64, 32)
        Me.lblMsg.TabIndex = 8
        '
        'frmAbout
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(616, 489)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.pctLogo)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblStats)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.Text = "About ForeSTats"
        Me.ResumeLayout(False)

    End Sub

End Class
