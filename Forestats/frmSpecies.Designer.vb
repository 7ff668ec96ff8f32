Partial Class frmSpecies

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Friend WithEvents grdSpecies As System.Windows.Forms.DataGrid
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents cmbTaperFactor As System.Windows.Forms.ComboBox
    Friend WithEvents lblTaperFactor As System.Windows.Forms.Label
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents itmSave As System.Windows.Forms.MenuItem
    Friend WithEvents itmCancel As System.Windows.Forms.MenuItem
    Friend WithEvents itmDelete As System.Windows.Forms.MenuItem
    Friend WithEvents itmReset As System.Windows.Forms.MenuItem
    Friend WithEvents itmClose As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSpecies))
		Me.grdSpecies = New System.Windows.Forms.DataGrid
		Me.txtCode = New System.Windows.Forms.TextBox
		Me.lblCode = New System.Windows.Forms.Label
		Me.txtDescription = New System.Windows.Forms.TextBox
		Me.lblDescription = New System.Windows.Forms.Label
		Me.cmbTaperFactor = New System.Windows.Forms.ComboBox
		Me.lblTaperFactor = New System.Windows.Forms.Label
		Me.MainMenu1 = New System.Windows.Forms.MainMenu
		Me.itmSave = New System.Windows.Forms.MenuItem
		Me.itmCancel = New System.Windows.Forms.MenuItem
		Me.itmDelete = New System.Windows.Forms.MenuItem
		Me.itmReset = New System.Windows.Forms.MenuItem
		Me.itmClose = New System.Windows.Forms.MenuItem
		CType(Me.grdSpecies, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'grdSpecies
		'
		Me.grdSpecies.DataMember = ""
		Me.grdSpecies.HeaderForeColor = System.Drawing.SystemColors.ControlText
		Me.grdSpecies.Location = New System.Drawing.Point(16, 104)
		Me.grdSpecies.Name = "grdSpecies"
		Me.grdSpecies.PreferredColumnWidth = 173
		Me.grdSpecies.ReadOnly = True
		Me.grdSpecies.Size = New System.Drawing.Size(576, 192)
		Me.grdSpecies.TabIndex = 4
		'
		'txtCode
		'
		Me.txtCode.Location = New System.Drawing.Point(104, 8)
		Me.txtCode.MaxLength = 4
		Me.txtCode.Name = "txtCode"
		Me.txtCode.Size = New System.Drawing.Size(64, 20)
		Me.txtCode.TabIndex = 1
		Me.txtCode.Text = ""
		'
		'lblCode
		'
		Me.lblCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCode.Location = New System.Drawing.Point(16, 16)
		Me.lblCode.Name = "lblCode"
		Me.lblCode.Size = New System.Drawing.Size(56, 16)
		Me.lblCode.TabIndex = 64
		Me.lblCode.Text = "Code:"
		'
		'txtDescription
		'
		Me.txtDescription.Location = New System.Drawing.Point(104, 40)
		Me.txtDescription.MaxLength = 100
		Me.txtDescription.Name = "txtDescription"
		Me.txtDescription.Size = New System.Drawing.Size(488, 20)
		Me.txtDescription.TabIndex = 2
		Me.txtDescription.Text = ""
		'
		'lblDescription
		'
		Me.lblDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblDescription.Location = New System.Drawing.Point(16, 48)
		Me.lblDescription.Name = "lblDescription"
		Me.lblDescription.Size = New System.Drawing.Size(72, 16)
		Me.lblDescription.TabIndex = 67
		Me.lblDescription.Text = "Description:"
		'
		'cmbTaperFactor
		'
		Me.cmbTaperFactor.AllowDrop = True
		Me.cmbTaperFactor.Location = New System.Drawing.Point(104, 72)
		Me.cmbTaperFactor.Name = "cmbTaperFactor"
		Me.cmbTaperFactor.Size = New System.Drawing.Size(64, 21)
		Me.cmbTaperFactor.TabIndex = 3
		'
		'lblTaperFactor
		'
		Me.lblTaperFactor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTaperFactor.Location = New System.Drawing.Point(16, 80)
		Me.lblTaperFactor.Name = "lblTaperFactor"
		Me.lblTaperFactor.Size = New System.Drawing.Size(88, 16)
		Me.lblTaperFactor.TabIndex = 69
		Me.lblTaperFactor.Text = "Taper Factor:"
		'
		'MainMenu1
		'
		Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.itmSave, Me.itmCancel, Me.itmDelete, Me.itmReset, Me.itmClose})
		'
		'itmSave
		'
		Me.itmSave.Index = 0
		Me.itmSave.Text = "&Save"
		'
		'itmCancel
		'
		Me.itmCancel.Index = 1
		Me.itmCancel.Text = "&New"
		'
		'itmDelete
		'
		Me.itmDelete.Index = 2
		Me.itmDelete.Text = "&Delete"
		'
		'itmReset
		'
		Me.itmReset.Index = 3
		Me.itmReset.Text = "&Reset"
		'
		'itmClose
		'
		Me.itmClose.Index = 4
		Me.itmClose.Text = "C&lose"
		'
		'frmSpecies
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(180, Byte), CType(70, Byte))
		Me.ClientSize = New System.Drawing.Size(608, 310)
		Me.Controls.Add(Me.cmbTaperFactor)
		Me.Controls.Add(Me.lblTaperFactor)
		Me.Controls.Add(Me.txtDescription)
		Me.Controls.Add(Me.lblDescription)
		Me.Controls.Add(Me.txtCode)
		Me.Controls.Add(Me.lblCode)
		Me.Controls.Add(Me.grdSpecies)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.Menu = Me.MainMenu1
		Me.MinimizeBox = False
		Me.Name = "frmSpecies"
		Me.Text = "Maintenance for Species"
		CType(Me.grdSpecies, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
End Class
