Partial Class frmPractices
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

    Friend WithEvents txtPractice As System.Windows.Forms.TextBox
    Friend WithEvents lblPractice As System.Windows.Forms.Label
    Friend WithEvents txtPracticeID As System.Windows.Forms.TextBox
    Friend WithEvents lblPracticeID As System.Windows.Forms.Label
    Friend WithEvents grdPractices As System.Windows.Forms.DataGrid
    Friend WithEvents itmSave As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPractices As System.Windows.Forms.MainMenu
    Friend WithEvents itmCancel As System.Windows.Forms.MenuItem
    Friend WithEvents itmDelete As System.Windows.Forms.MenuItem
    Friend WithEvents itmReset As System.Windows.Forms.MenuItem
    Friend WithEvents itmClose As System.Windows.Forms.MenuItem
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPractices))
        Me.txtPractice = New System.Windows.Forms.TextBox
        Me.lblPractice = New System.Windows.Forms.Label
        Me.txtPracticeID = New System.Windows.Forms.TextBox
        Me.lblPracticeID = New System.Windows.Forms.Label
        Me.grdPractices = New System.Windows.Forms.DataGrid
        Me.mnuPractices = New System.Windows.Forms.MainMenu
        Me.itmSave = New System.Windows.Forms.MenuItem
        Me.itmCancel = New System.Windows.Forms.MenuItem
        Me.itmDelete = New System.Windows.Forms.MenuItem
        Me.itmReset = New System.Windows.Forms.MenuItem
        Me.itmClose = New System.Windows.Forms.MenuItem
        CType(Me.grdPractices, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtPractice
        '
        Me.txtPractice.Location = New System.Drawing.Point(120, 40)
        Me.txtPractice.MaxLength = 50
        Me.txtPractice.Name = "txtPractice"
        Me.txtPractice.Size = New System.Drawing.Size(272, 20)
        Me.txtPractice.TabIndex = 2
        Me.txtPractice.Text = ""
        '
        'lblPractice
        '
        Me.lblPractice.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPractice.Location = New System.Drawing.Point(32, 48)
        Me.lblPractice.Name = "lblPractice"
        Me.lblPractice.Size = New System.Drawing.Size(72, 16)
        Me.lblPractice.TabIndex = 79
        Me.lblPractice.Text = "Practice:"
        '
        'txtPracticeID
        '
        Me.txtPracticeID.Location = New System.Drawing.Point(120, 8)
        Me.txtPracticeID.MaxLength = 2
        Me.txtPracticeID.Name = "txtPracticeID"
        Me.txtPracticeID.Size = New System.Drawing.Size(40, 20)
        Me.txtPracticeID.TabIndex = 1
        Me.txtPracticeID.Text = ""
        Me.txtPracticeID.Visible = False
        '
        'lblPracticeID
        '
        Me.lblPracticeID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPracticeID.Location = New System.Drawing.Point(32, 16)
        Me.lblPracticeID.Name = "lblPracticeID"
        Me.lblPracticeID.Size = New System.Drawing.Size(72, 16)
        Me.lblPracticeID.TabIndex = 78
        Me.lblPracticeID.Text = "Practice ID:"
        Me.lblPracticeID.Visible = False
        '
        'grdPractices
        '
        Me.grdPractices.DataMember = ""
        Me.grdPractices.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdPractices.Location = New System.Drawing.Point(24, 80)
        Me.grdPractices.Name = "grdPractices"
        Me.grdPractices.PreferredColumnWidth = 127
        Me.grdPractices.ReadOnly = True
        Me.grdPractices.Size = New System.Drawing.Size(368, 200)
        Me.grdPractices.TabIndex = 3
        '
        'mnuPractices
        '
        Me.mnuPractices.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.itmSave, Me.itmCancel, Me.itmDelete, Me.itmReset, Me.itmClose})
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
        'frmPractices
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(424, 299)
        Me.Controls.Add(Me.txtPractice)
        Me.Controls.Add(Me.lblPractice)
        Me.Controls.Add(Me.txtPracticeID)
        Me.Controls.Add(Me.lblPracticeID)
        Me.Controls.Add(Me.grdPractices)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.mnuPractices
        Me.MinimizeBox = False
        Me.Name = "frmPractices"
        Me.Text = "Maintenance for Practices"
        CType(Me.grdPractices, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
