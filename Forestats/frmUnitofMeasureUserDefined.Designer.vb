<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUnitofMeasureUserDefined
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

    Friend WithEvents mnuUserDefined As System.Windows.Forms.MainMenu

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmUnitofMeasureUserDefined))
        Me.mnuUserDefined = New System.Windows.Forms.MainMenu
        Me.itmSave = New System.Windows.Forms.MenuItem
        Me.itmReset = New System.Windows.Forms.MenuItem
        Me.itmClose = New System.Windows.Forms.MenuItem
        Me.cmbVolume = New System.Windows.Forms.ComboBox
        Me.cmbLogs = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDisplayUnitOfMeasure = New System.Windows.Forms.TextBox
        Me.lblMerchantable = New System.Windows.Forms.Label
        Me.lblDiameter = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'mnuUserDefined
        '
        Me.mnuUserDefined.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.itmSave, Me.itmReset, Me.itmClose})
        '
        'itmSave
        '
        Me.itmSave.Index = 0
        Me.itmSave.Text = "&Save"
        '
        'itmReset
        '
        Me.itmReset.Index = 1
        Me.itmReset.Text = "&Reset"
        '
        'itmClose
        '
        Me.itmClose.Index = 2
        Me.itmClose.Text = "C&lose"
        '
        'cmbVolume
        '
        Me.cmbVolume.Items.AddRange(New Object() {"Gross Volume of Trees", "Log Rules"})
        Me.cmbVolume.Location = New System.Drawing.Point(8, 8)
        Me.cmbVolume.Name = "cmbVolume"
        Me.cmbVolume.Size = New System.Drawing.Size(136, 21)
        Me.cmbVolume.TabIndex = 1
        Me.cmbVolume.Text = "cmbVolume"
        '
        'cmbLogs
        '
        Me.cmbLogs.Items.AddRange(New Object() {"16-ft", "12-ft"})
        Me.cmbLogs.Location = New System.Drawing.Point(168, 8)
        Me.cmbLogs.Name = "cmbLogs"
        Me.cmbLogs.Size = New System.Drawing.Size(72, 21)
        Me.cmbLogs.TabIndex = 2
        Me.cmbLogs.Text = "cmbLogs"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Unit of Measure Display:"
        '
        'txtDisplayUnitOfMeasure
        '
        Me.txtDisplayUnitOfMeasure.Location = New System.Drawing.Point(168, 35)
        Me.txtDisplayUnitOfMeasure.MaxLength = 100
        Me.txtDisplayUnitOfMeasure.Name = "txtDisplayUnitOfMeasure"
        Me.txtDisplayUnitOfMeasure.Size = New System.Drawing.Size(400, 20)
        Me.txtDisplayUnitOfMeasure.TabIndex = 3
        Me.txtDisplayUnitOfMeasure.Text = ""
        '
        'lblMerchantable
        '
        Me.lblMerchantable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMerchantable.Location = New System.Drawing.Point(168, 62)
        Me.lblMerchantable.Name = "lblMerchantable"
        Me.lblMerchantable.Size = New System.Drawing.Size(336, 17)
        Me.lblMerchantable.TabIndex = 5
        Me.lblMerchantable.Text = "Label2"
        Me.lblMerchantable.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDiameter
        '
        Me.lblDiameter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiameter.Location = New System.Drawing.Point(0, 72)
        Me.lblDiameter.Name = "lblDiameter"
        Me.lblDiameter.Size = New System.Drawing.Size(33, 32)
        Me.lblDiameter.TabIndex = 6
        Me.lblDiameter.Text = "Diameter"
        '
        'frmUnitofMeasureUserDefined
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(671, 409)
        Me.Controls.Add(Me.lblDiameter)
        Me.Controls.Add(Me.lblMerchantable)
        Me.Controls.Add(Me.txtDisplayUnitOfMeasure)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbLogs)
        Me.Controls.Add(Me.cmbVolume)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mnuUserDefined
        Me.Name = "frmUnitofMeasureUserDefined"
        Me.Text = "Maintenance for Unit of Measure User Defined"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents itmSave As System.Windows.Forms.MenuItem
    Friend WithEvents itmReset As System.Windows.Forms.MenuItem
    Friend WithEvents itmClose As System.Windows.Forms.MenuItem
    Friend WithEvents cmbVolume As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLogs As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDisplayUnitOfMeasure As System.Windows.Forms.TextBox
    Friend WithEvents lblMerchantable As System.Windows.Forms.Label
    Friend WithEvents lblDiameter As System.Windows.Forms.Label

End Class
