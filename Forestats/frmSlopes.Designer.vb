Option Strict Off
Option Explicit On
Partial Public Class frmSlopes
	Inherits System.Windows.Forms.Form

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
	Friend WithEvents grdSlopes As System.Windows.Forms.DataGrid
	Friend WithEvents mnuSlopes As System.Windows.Forms.MainMenu
	Friend WithEvents itmReset As System.Windows.Forms.MenuItem
	Friend WithEvents itmClose As System.Windows.Forms.MenuItem
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSlopes))
        Me.grdSlopes = New System.Windows.Forms.DataGrid
        Me.mnuSlopes = New System.Windows.Forms.MainMenu
        Me.itmReset = New System.Windows.Forms.MenuItem
        Me.itmClose = New System.Windows.Forms.MenuItem
        CType(Me.grdSlopes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdSlopes
        '
        Me.grdSlopes.DataMember = ""
        Me.grdSlopes.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdSlopes.Location = New System.Drawing.Point(16, 16)
        Me.grdSlopes.Name = "grdSlopes"
        Me.grdSlopes.PreferredColumnWidth = 159
        Me.grdSlopes.ReadOnly = True
        Me.grdSlopes.Size = New System.Drawing.Size(376, 240)
        Me.grdSlopes.TabIndex = 19
        '
        'mnuSlopes
        '
        Me.mnuSlopes.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.itmReset, Me.itmClose})
        '
        'itmReset
        '
        Me.itmReset.Index = 0
        Me.itmReset.Text = "&Reset"
        '
        'itmClose
        '
        Me.itmClose.Index = 1
        Me.itmClose.Text = "C&lose"
        '
        'frmSlopes
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(408, 266)
        Me.Controls.Add(Me.grdSlopes)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.mnuSlopes
        Me.MinimizeBox = False
        Me.Name = "frmSlopes"
        Me.Text = "Reference for Slopes"
        CType(Me.grdSlopes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
