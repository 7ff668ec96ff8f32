Option Strict Off
Option Explicit On 

Partial Public Class CompactForeSTats
	Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Friend WithEvents btnCompact As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Private components As System.ComponentModel.IContainer

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CompactForeSTats))
        Me.btnCompact = New System.Windows.Forms.Button
        Me.btnExit = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnCompact
        '
        Me.btnCompact.BackColor = System.Drawing.Color.LightGray
        Me.btnCompact.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCompact.Location = New System.Drawing.Point(64, 32)
        Me.btnCompact.Name = "btnCompact"
        Me.btnCompact.Size = New System.Drawing.Size(216, 56)
        Me.btnCompact.TabIndex = 11
        Me.btnCompact.Text = "Compact Database"
        '
        'btnExit
        '
        Me.btnExit.BackColor = System.Drawing.Color.LightGray
        Me.btnExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.Location = New System.Drawing.Point(64, 136)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(216, 56)
        Me.btnExit.TabIndex = 12
        Me.btnExit.Text = "Exit"
        '
        'CompactForeSTats
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(180, Byte), Byte), CType(CType(70, Byte), Byte))
        Me.ClientSize = New System.Drawing.Size(360, 260)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnCompact)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CompactForeSTats"
        Me.Text = "Compact ForeSTats"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
