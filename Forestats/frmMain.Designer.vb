Option Strict Off
Option Explicit On

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form
    Friend WithEvents cmbPropStates As System.Windows.Forms.ComboBox
    Friend WithEvents lstPropUSA As System.Windows.Forms.ListBox
    Friend WithEvents txtPropState As System.Windows.Forms.TextBox
    Friend WithEvents cmbPropCounty As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPropTownship As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPropRange As System.Windows.Forms.ComboBox
    Friend WithEvents txtStandProperty As System.Windows.Forms.TextBox
    Friend WithEvents chkPropTimber As System.Windows.Forms.CheckBox
    Friend WithEvents lblPropTimber As System.Windows.Forms.Label
    Friend WithEvents btnTreePlot As System.Windows.Forms.Button
    Friend WithEvents btnTreePrevPlot As System.Windows.Forms.Button
    Friend WithEvents btnTreeNextPlot As System.Windows.Forms.Button
    Friend WithEvents btnTreeNewPlot As System.Windows.Forms.Button
    Friend WithEvents itmScrnPractices As System.Windows.Forms.MenuItem
    Friend WithEvents lblStandPractice As System.Windows.Forms.Label
    Friend WithEvents lblStandYear As System.Windows.Forms.Label
    Friend WithEvents txtStandYear As System.Windows.Forms.TextBox
    Friend WithEvents cmbPractice As System.Windows.Forms.ComboBox
    Friend WithEvents pctPractices As System.Windows.Forms.PictureBox
End Class
