Partial Class frmEULA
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

    Friend WithEvents txtAgreement As System.Windows.Forms.TextBox
    Friend WithEvents lblAccepted As System.Windows.Forms.Label
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents itmClose As System.Windows.Forms.MenuItem
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmEULA))
        Me.txtAgreement = New System.Windows.Forms.TextBox
        Me.lblAccepted = New System.Windows.Forms.Label
        Me.btnAccept = New System.Windows.Forms.Button
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.itmClose = New System.Windows.Forms.MenuItem
        Me.SuspendLayout()
        '
        'txtAgreement
        '
        Me.txtAgreement.Location = New System.Drawing.Point(16, 16)
        Me.txtAgreement.Multiline = True
        Me.txtAgreement.Name = "txtAgreement"
        Me.txtAgreement.ReadOnly = True
        Me.txtAgreement.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAgreement.Size = New System.Drawing.Size(456, 280)
        Me.txtAgreement.TabIndex = 0
        Me.txtAgreement.Text = "The end-user license agreement text is not included in this copy."
        '
        'lblAccepted
        '
        Me.lblAccepted.Location = New System.Drawing.Point(16, 312)
        Me.lblAccepted.Name = "lblAccepted"
        Me.lblAccepted.Size = New System.Drawing.Size(320, 23)
        Me.lblAccepted.TabIndex = 1
        '
        'btnAccept
        '
        Me.btnAccept.BackColor = System.Drawing.Color.LightGray
        Me.btnAccept.Location = New System.Drawing.Point(376, 308)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(96, 28)
        Me.btnAccept.TabIndex = 2
        Me.btnAccept.Text = "Accept"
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
        'frmEULA
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(488, 352)
        Me.Controls.Add(Me.btnAccept)
        Me.Controls.Add(Me.lblAccepted)
        Me.Controls.Add(Me.txtAgreement)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmEULA"
        Me.Text = "End-User License Agreement"
        Me.ResumeLayout(False)

    End Sub

End Class
