Partial Public Class frmSynchronize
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

    Friend WithEvents fldrBrowse As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents txtLocation As System.Windows.Forms.TextBox
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblPropertyChanges As System.Windows.Forms.Label
    Friend WithEvents lblLandOwnerChanges As System.Windows.Forms.Label
    Friend WithEvents txtPropertyChanges As System.Windows.Forms.TextBox
    Friend WithEvents txtLandOwnerChanges As System.Windows.Forms.TextBox
    Friend WithEvents lblProposedChanges As System.Windows.Forms.Label
    Friend WithEvents lblInstructions As System.Windows.Forms.Label
    Friend WithEvents itmClose As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSynchronize As System.Windows.Forms.MainMenu
    Friend WithEvents itmSynchronize As System.Windows.Forms.MenuItem
    Friend WithEvents itmSelectFolder As System.Windows.Forms.MenuItem
    Friend WithEvents lblStandChanges As System.Windows.Forms.Label
    Friend WithEvents lblPlotChanges As System.Windows.Forms.Label
    Friend WithEvents lblTreeChanges As System.Windows.Forms.Label
    Friend WithEvents itmReset As System.Windows.Forms.MenuItem
    Friend WithEvents txtStandChanges As System.Windows.Forms.TextBox
    Friend WithEvents txtPlotChanges As System.Windows.Forms.TextBox
    Friend WithEvents txtTreeChanges As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSynchronize))
        Me.fldrBrowse = New System.Windows.Forms.FolderBrowserDialog
        Me.lblLocation = New System.Windows.Forms.Label
        Me.txtLocation = New System.Windows.Forms.TextBox
        Me.lblPropertyChanges = New System.Windows.Forms.Label
        Me.lblLandOwnerChanges = New System.Windows.Forms.Label
        Me.txtPropertyChanges = New System.Windows.Forms.TextBox
        Me.txtLandOwnerChanges = New System.Windows.Forms.TextBox
        Me.lblProposedChanges = New System.Windows.Forms.Label
        Me.lblInstructions = New System.Windows.Forms.Label
        Me.mnuSynchronize = New System.Windows.Forms.MainMenu
        Me.itmSynchronize = New System.Windows.Forms.MenuItem
        Me.itmSelectFolder = New System.Windows.Forms.MenuItem
        Me.itmReset = New System.Windows.Forms.MenuItem
        Me.itmClose = New System.Windows.Forms.MenuItem
        Me.lblStandChanges = New System.Windows.Forms.Label
        Me.lblPlotChanges = New System.Windows.Forms.Label
        Me.lblTreeChanges = New System.Windows.Forms.Label
        Me.txtStandChanges = New System.Windows.Forms.TextBox
        Me.txtPlotChanges = New System.Windows.Forms.TextBox
        Me.txtTreeChanges = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'lblLocation
        '
        Me.lblLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLocation.Location = New System.Drawing.Point(16, 16)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(96, 16)
        Me.lblLocation.TabIndex = 21
        Me.lblLocation.Text = "Synchronize with"
        '
        'txtLocation
        '
        Me.txtLocation.Location = New System.Drawing.Point(120, 8)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.ReadOnly = True
        Me.txtLocation.Size = New System.Drawing.Size(544, 20)
        Me.txtLocation.TabIndex = 22
        Me.txtLocation.Text = ""
        '
        'lblPropertyChanges
        '
        Me.lblPropertyChanges.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropertyChanges.Location = New System.Drawing.Point(64, 104)
        Me.lblPropertyChanges.Name = "lblPropertyChanges"
        Me.lblPropertyChanges.Size = New System.Drawing.Size(80, 16)
        Me.lblPropertyChanges.TabIndex = 25
        Me.lblPropertyChanges.Text = "Properties"
        '
        'lblLandOwnerChanges
        '
        Me.lblLandOwnerChanges.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLandOwnerChanges.Location = New System.Drawing.Point(64, 72)
        Me.lblLandOwnerChanges.Name = "lblLandOwnerChanges"
        Me.lblLandOwnerChanges.Size = New System.Drawing.Size(72, 16)
        Me.lblLandOwnerChanges.TabIndex = 26
        Me.lblLandOwnerChanges.Text = "LandOwners"
        '
        'txtPropertyChanges
        '
        Me.txtPropertyChanges.Location = New System.Drawing.Point(144, 104)
        Me.txtPropertyChanges.Name = "txtPropertyChanges"
        Me.txtPropertyChanges.ReadOnly = True
        Me.txtPropertyChanges.Size = New System.Drawing.Size(96, 20)
        Me.txtPropertyChanges.TabIndex = 28
        Me.txtPropertyChanges.Text = ""
        '
        'txtLandOwnerChanges
        '
        Me.txtLandOwnerChanges.Location = New System.Drawing.Point(144, 72)
        Me.txtLandOwnerChanges.Name = "txtLandOwnerChanges"
        Me.txtLandOwnerChanges.ReadOnly = True
        Me.txtLandOwnerChanges.Size = New System.Drawing.Size(96, 20)
        Me.txtLandOwnerChanges.TabIndex = 29
        Me.txtLandOwnerChanges.Text = ""
        '
        'lblProposedChanges
        '
        Me.lblProposedChanges.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProposedChanges.Location = New System.Drawing.Point(16, 48)
        Me.lblProposedChanges.Name = "lblProposedChanges"
        Me.lblProposedChanges.Size = New System.Drawing.Size(200, 16)
        Me.lblProposedChanges.TabIndex = 31
        Me.lblProposedChanges.Text = "# of Changes During Sychronization"
        '
        'lblInstructions
        '
        Me.lblInstructions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstructions.Location = New System.Drawing.Point(424, 40)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.Size = New System.Drawing.Size(256, 184)
        Me.lblInstructions.TabIndex = 32
        Me.lblInstructions.Text = "lblInstructions"
        Me.lblInstructions.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mnuSynchronize
        '
        Me.mnuSynchronize.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.itmSynchronize, Me.itmSelectFolder, Me.itmReset, Me.itmClose})
        '
        'itmSynchronize
        '
        Me.itmSynchronize.Index = 0
        Me.itmSynchronize.Text = "S&ynchronize"
        '
        'itmSelectFolder
        '
        Me.itmSelectFolder.Index = 1
        Me.itmSelectFolder.Text = "Select &Folder"
        '
        'itmReset
        '
        Me.itmReset.Index = 2
        Me.itmReset.Text = "&Reset"
        '
        'itmClose
        '
        Me.itmClose.Index = 3
        Me.itmClose.Text = "C&lose"
        '
        'lblStandChanges
        '
        Me.lblStandChanges.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStandChanges.Location = New System.Drawing.Point(64, 144)
        Me.lblStandChanges.Name = "lblStandChanges"
        Me.lblStandChanges.Size = New System.Drawing.Size(48, 16)
        Me.lblStandChanges.TabIndex = 33
        Me.lblStandChanges.Text = "Stands"
        '
        'lblPlotChanges
        '
        Me.lblPlotChanges.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlotChanges.Location = New System.Drawing.Point(64, 176)
        Me.lblPlotChanges.Name = "lblPlotChanges"
        Me.lblPlotChanges.Size = New System.Drawing.Size(40, 16)
        Me.lblPlotChanges.TabIndex = 34
        Me.lblPlotChanges.Text = "Plots"
        '
        'lblTreeChanges
        '
        Me.lblTreeChanges.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTreeChanges.Location = New System.Drawing.Point(64, 208)
        Me.lblTreeChanges.Name = "lblTreeChanges"
        Me.lblTreeChanges.Size = New System.Drawing.Size(40, 16)
        Me.lblTreeChanges.TabIndex = 35
        Me.lblTreeChanges.Text = "Trees"
        '
        'txtStandChanges
        '
        Me.txtStandChanges.Location = New System.Drawing.Point(144, 136)
        Me.txtStandChanges.Name = "txtStandChanges"
        Me.txtStandChanges.ReadOnly = True
        Me.txtStandChanges.Size = New System.Drawing.Size(96, 20)
        Me.txtStandChanges.TabIndex = 36
        Me.txtStandChanges.Text = ""
        '
        'txtPlotChanges
        '
        Me.txtPlotChanges.Location = New System.Drawing.Point(144, 168)
        Me.txtPlotChanges.Name = "txtPlotChanges"
        Me.txtPlotChanges.ReadOnly = True
        Me.txtPlotChanges.Size = New System.Drawing.Size(96, 20)
        Me.txtPlotChanges.TabIndex = 37
        Me.txtPlotChanges.Text = ""
        '
        'txtTreeChanges
        '
        Me.txtTreeChanges.Location = New System.Drawing.Point(144, 200)
        Me.txtTreeChanges.Name = "txtTreeChanges"
        Me.txtTreeChanges.ReadOnly = True
        Me.txtTreeChanges.Size = New System.Drawing.Size(96, 20)
        Me.txtTreeChanges.TabIndex = 38
        Me.txtTreeChanges.Text = ""
        '
        'frmSynchronize
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(688, 233)
        Me.Controls.Add(Me.txtTreeChanges)
        Me.Controls.Add(Me.txtPlotChanges)
        Me.Controls.Add(Me.txtStandChanges)
        Me.Controls.Add(Me.lblTreeChanges)
        Me.Controls.Add(Me.lblPlotChanges)
        Me.Controls.Add(Me.lblStandChanges)
        Me.Controls.Add(Me.lblInstructions)
        Me.Controls.Add(Me.lblProposedChanges)
        Me.Controls.Add(Me.txtLandOwnerChanges)
        Me.Controls.Add(Me.txtPropertyChanges)
        Me.Controls.Add(Me.lblLandOwnerChanges)
        Me.Controls.Add(Me.lblPropertyChanges)
        Me.Controls.Add(Me.txtLocation)
        Me.Controls.Add(Me.lblLocation)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.mnuSynchronize
        Me.MinimizeBox = False
        Me.Name = "frmSynchronize"
        Me.Text = "Synchronization of Multiple ForeSTats Systems"
        Me.ResumeLayout(False)

    End Sub

End Class
