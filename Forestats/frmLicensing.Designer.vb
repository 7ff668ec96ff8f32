<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLicensing
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtLocal As System.Windows.Forms.TextBox
    Friend WithEvents lblLocal As System.Windows.Forms.Label
    Friend WithEvents txtKeycode As System.Windows.Forms.TextBox
    Friend WithEvents lblLicensed As System.Windows.Forms.Label
    Friend WithEvents lblKeycode As System.Windows.Forms.Label
    Friend WithEvents lblInstructions As System.Windows.Forms.Label
    Friend WithEvents lblInstallationDate As System.Windows.Forms.Label
    Friend WithEvents btnCheck As System.Windows.Forms.Button
    Friend WithEvents mnuLicensing As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents txtInstallationDate As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmLicensing))
        Me.txtLocal = New System.Windows.Forms.TextBox
        Me.lblLocal = New System.Windows.Forms.Label
        Me.txtKeycode = New System.Windows.Forms.TextBox
        Me.lblKeycode = New System.Windows.Forms.Label
        Me.lblInstallationDate = New System.Windows.Forms.Label
        Me.txtInstallationDate = New System.Windows.Forms.TextBox
        Me.lblInstructions = New System.Windows.Forms.Label
        Me.lblLicensed = New System.Windows.Forms.Label
        Me.btnCheck = New System.Windows.Forms.Button
        Me.mnuLicensing = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.SuspendLayout()
        '
        'txtLocal
        '
        Me.txtLocal.Location = New System.Drawing.Point(128, 56)
        Me.txtLocal.Name = "txtLocal"
        Me.txtLocal.ReadOnly = True
        Me.txtLocal.Size = New System.Drawing.Size(200, 20)
        Me.txtLocal.TabIndex = 4
        Me.txtLocal.Text = ""
        '
        'lblLocal
        '
        Me.lblLocal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLocal.Location = New System.Drawing.Point(16, 64)
        Me.lblLocal.Name = "lblLocal"
        Me.lblLocal.Size = New System.Drawing.Size(96, 16)
        Me.lblLocal.TabIndex = 28
        Me.lblLocal.Text = "Local Information"
        '
        'txtKeycode
        '
        Me.txtKeycode.Location = New System.Drawing.Point(128, 96)
        Me.txtKeycode.MaxLength = 50
        Me.txtKeycode.Name = "txtKeycode"
        Me.txtKeycode.Size = New System.Drawing.Size(120, 20)
        Me.txtKeycode.TabIndex = 1
        Me.txtKeycode.Text = ""
        '
        'lblKeycode
        '
        Me.lblKeycode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKeycode.Location = New System.Drawing.Point(40, 104)
        Me.lblKeycode.Name = "lblKeycode"
        Me.lblKeycode.Size = New System.Drawing.Size(72, 16)
        Me.lblKeycode.TabIndex = 31
        Me.lblKeycode.Text = "License Key"
        '
        'lblInstallationDate
        '
        Me.lblInstallationDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstallationDate.Location = New System.Drawing.Point(16, 24)
        Me.lblInstallationDate.Name = "lblInstallationDate"
        Me.lblInstallationDate.Size = New System.Drawing.Size(96, 16)
        Me.lblInstallationDate.TabIndex = 33
        Me.lblInstallationDate.Text = "Installation Date"
        '
        'txtInstallationDate
        '
        Me.txtInstallationDate.Location = New System.Drawing.Point(128, 16)
        Me.txtInstallationDate.Name = "txtInstallationDate"
        Me.txtInstallationDate.ReadOnly = True
        Me.txtInstallationDate.Size = New System.Drawing.Size(200, 20)
        Me.txtInstallationDate.TabIndex = 34
        Me.txtInstallationDate.TabStop = False
        Me.txtInstallationDate.Text = ""
        '
        'lblInstructions
        '
        Me.lblInstructions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstructions.Location = New System.Drawing.Point(344, 16)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.Size = New System.Drawing.Size(208, 144)
        Me.lblInstructions.TabIndex = 35
        Me.lblInstructions.Text = "lblInstructions"
        Me.lblInstructions.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLicensed
        '
        Me.lblLicensed.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLicensed.Location = New System.Drawing.Point(16, 136)
        Me.lblLicensed.Name = "lblLicensed"
        Me.lblLicensed.Size = New System.Drawing.Size(312, 24)
        Me.lblLicensed.TabIndex = 36
        Me.lblLicensed.Text = "lblLicensed"
        Me.lblLicensed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnCheck
        '
        Me.btnCheck.BackColor = System.Drawing.Color.LightGray
        Me.btnCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCheck.Location = New System.Drawing.Point(256, 88)
        Me.btnCheck.Name = "btnCheck"
        Me.btnCheck.Size = New System.Drawing.Size(72, 32)
        Me.btnCheck.TabIndex = 2
        Me.btnCheck.Text = "Check Key"
        '
        'mnuLicensing
        '
        Me.mnuLicensing.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "&Birchwood Software Website"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "C&lose"
        '
        'frmLicensing
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(560, 169)
        Me.Controls.Add(Me.btnCheck)
        Me.Controls.Add(Me.lblLicensed)
        Me.Controls.Add(Me.lblInstructions)
        Me.Controls.Add(Me.txtInstallationDate)
        Me.Controls.Add(Me.lblInstallationDate)
        Me.Controls.Add(Me.lblKeycode)
        Me.Controls.Add(Me.txtKeycode)
        Me.Controls.Add(Me.txtLocal)
        Me.Controls.Add(Me.lblLocal)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mnuLicensing
        Me.Name = "frmLicensing"
        Me.Text = "Maintenance for Licensing"
        Me.ResumeLayout(False)

    End Sub

End Class
