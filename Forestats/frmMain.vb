Option Strict Off
Option Explicit On 
#Region "Imports"
Imports System.Data.SqlClient
Imports System.Data
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Security.Cryptography.HashAlgorithm
Imports System.Security.Cryptography
Imports ADODB
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.Win32
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.Shared
Imports Forestats.modApplicationVariables

#End Region
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These menu and control fields are declared WithEvents, so each Handles clause in the tree
    ''' and report code stays attached to whatever instance the field currently holds.
    ''' </summary>
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents itmAbout As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Reporting hides itmSave, itmCancel, itmReset and itmDelete, along with itmScreens, once the
    ''' report extract succeeds. This keeps save, cancel, reset and delete out of reach while the
    ''' report list is in use. If the extract fails, they stay visible.
    ''' </summary>
    Friend WithEvents itmSave As System.Windows.Forms.MenuItem
    Friend WithEvents itmCancel As System.Windows.Forms.MenuItem
    Friend WithEvents itmDelete As System.Windows.Forms.MenuItem
    Friend WithEvents itmReset As System.Windows.Forms.MenuItem
    Friend WithEvents itmExit As System.Windows.Forms.MenuItem
    Friend WithEvents itmScreens As System.Windows.Forms.MenuItem
    Friend WithEvents itmScrnSurveyor As System.Windows.Forms.MenuItem
    Friend WithEvents itmScrnLandOwners As System.Windows.Forms.MenuItem
    Friend WithEvents itmScrnTreeStands As System.Windows.Forms.MenuItem
    Friend WithEvents itmScrnTreePlots As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Its click selects the Report tab only when that tab is enabled; otherwise the click has no
    ''' effect.
    ''' </summary>
    Friend WithEvents itmScrnReports As System.Windows.Forms.MenuItem
    Friend WithEvents itmScrnProperties As System.Windows.Forms.MenuItem
    Friend WithEvents itmScrnPrisms As System.Windows.Forms.MenuItem
    Friend WithEvents itmScrnSlopes As System.Windows.Forms.MenuItem
    Friend WithEvents itmScrnSpecies As System.Windows.Forms.MenuItem
    Friend WithEvents itmScrnStates As System.Windows.Forms.MenuItem
    Friend WithEvents itmScrnTreeClasses As System.Windows.Forms.MenuItem
    Friend WithEvents itmScrnLicensing As System.Windows.Forms.MenuItem
    Friend WithEvents itmScrnUnitofMeasure As System.Windows.Forms.MenuItem
    Friend WithEvents itmScrnExportData As System.Windows.Forms.MenuItem
    Friend WithEvents itmScrnSynchronize As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl7 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grpSurveying As System.Windows.Forms.GroupBox
    Friend WithEvents pctPlots As System.Windows.Forms.PictureBox
    Friend WithEvents pctRightArrow2 As System.Windows.Forms.PictureBox
    Friend WithEvents pctRightArrow1 As System.Windows.Forms.PictureBox
    Friend WithEvents pctStands As System.Windows.Forms.PictureBox
    Friend WithEvents pctReport As System.Windows.Forms.PictureBox
    Friend WithEvents pctProperties As System.Windows.Forms.PictureBox
    Friend WithEvents pctLandOwners As System.Windows.Forms.PictureBox
    Friend WithEvents pctSurveyor As System.Windows.Forms.PictureBox
    Friend WithEvents grpAdministration As System.Windows.Forms.GroupBox
    Friend WithEvents pctSynchronize As System.Windows.Forms.PictureBox
    Friend WithEvents pctExportData As System.Windows.Forms.PictureBox
    Friend WithEvents pctUnitOfMeasure As System.Windows.Forms.PictureBox
    Friend WithEvents pctTreeClasses As System.Windows.Forms.PictureBox
    Friend WithEvents pctStates As System.Windows.Forms.PictureBox
    Friend WithEvents pctSpecies As System.Windows.Forms.PictureBox
    Friend WithEvents pctSlopes As System.Windows.Forms.PictureBox
    Friend WithEvents pctPrisms As System.Windows.Forms.PictureBox
    Friend WithEvents pctLicensing As System.Windows.Forms.PictureBox
    Friend WithEvents lblPropCreated As System.Windows.Forms.Label
    Friend WithEvents txtPropCreated As System.Windows.Forms.TextBox
    Friend WithEvents txtPropLastUpdate As System.Windows.Forms.TextBox
    Friend WithEvents lblPropLastUpdate As System.Windows.Forms.Label
    Friend WithEvents lblPropCounty As System.Windows.Forms.Label
    Friend WithEvents lblPropTownship As System.Windows.Forms.Label
    Friend WithEvents txtPropSection As System.Windows.Forms.TextBox
    Friend WithEvents lblPropSection As System.Windows.Forms.Label
    Friend WithEvents lblPropDescription As System.Windows.Forms.Label
    Friend WithEvents txtPropDescription As System.Windows.Forms.TextBox
    Friend WithEvents grdProperties As System.Windows.Forms.DataGrid
    Friend WithEvents btnPropStand As System.Windows.Forms.Button
    ''' <summary>
    ''' While a report loads, the click handler hides this button, cmbReports and lblReports and
    ''' shows lblRptWaiting in their place, then restores them. The viewer is shown only when
    ''' cmbReports.Text is non-empty, so an empty choice just brings the controls back with the
    ''' viewer hidden.
    ''' </summary>
    Friend WithEvents btnReports As System.Windows.Forms.Button
    Friend WithEvents lblReports As System.Windows.Forms.Label
    Friend WithEvents lblPropRange As System.Windows.Forms.Label
    Friend WithEvents lblRptWaiting As System.Windows.Forms.Label
    ''' <summary>
    ''' Reporting fills this list from the keys of oIO.ReportList. With chkPropTimber checked only
    ''' names containing "timber" in any case are listed, and otherwise only the rest. For example,
    ''' keys "Stand Summary" and "Timber Cruise" list only "Timber Cruise" when checked. Its Text is
    ''' passed to oIO.ReportSelect.
    ''' </summary>
    Friend WithEvents cmbReports As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The viewer gets its ReportSource from oIO.ReportSelect, then is refreshed and zoomed to 1
    ''' before it is made visible. It is hidden first on every run, so a failed or empty choice
    ''' never leaves an earlier report on screen.
    ''' </summary>
    Friend WithEvents vwrReports As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Friend WithEvents lblPropState As System.Windows.Forms.Label
    Friend WithEvents calStandReadingDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtStandGPS As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbSlope As System.Windows.Forms.ComboBox
    Friend WithEvents lblStandSlope As System.Windows.Forms.Label
    Friend WithEvents cmbPrismFactor As System.Windows.Forms.ComboBox
    Friend WithEvents lblStandPrismFactor As System.Windows.Forms.Label
    Friend WithEvents grdStands As System.Windows.Forms.DataGrid
    Friend WithEvents txtStandAcreage As System.Windows.Forms.TextBox
    ''' <summary>
    ''' After each move to the previous, next or new plot, this box is set from txtPlotNotes. That
    ''' happens after PlotsReset and before TreesReset, so it shows the notes of the plot just
    ''' selected. A new plot's notes default to "Plot " plus the plots row count plus one, so four
    ''' existing rows give "Plot 5".
    ''' </summary>
    Friend WithEvents txtTreesPlot As System.Windows.Forms.TextBox
    Friend WithEvents lblStandAcreage As System.Windows.Forms.Label
    Friend WithEvents lblStandDesc As System.Windows.Forms.Label
    Friend WithEvents txtStandDesc As System.Windows.Forms.TextBox
    Friend WithEvents lblReadingDate As System.Windows.Forms.Label
    Friend WithEvents txtPlotProperty As System.Windows.Forms.TextBox
    Friend WithEvents lblPlotProperty As System.Windows.Forms.Label
    Friend WithEvents grdPlots As System.Windows.Forms.DataGrid
    Friend WithEvents btnPlotStand As System.Windows.Forms.Button
    ''' <summary>
    ''' Clicking this grid or changing its current cell selects the Tree tab, but only when that tab
    ''' is enabled.
    ''' </summary>
    Friend WithEvents grdTrees As System.Windows.Forms.DataGrid
    Friend WithEvents txtPlotNotes As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Tabs are addressed by the keys "Tree", "Plot", "Property" and "Report". The tree and report
    ''' handlers check Enabled before setting Selected, so they leave a disabled tab unselected. The
    ''' plot button prefers Property when the timber box is checked and falls back to Plot.
    ''' </summary>
    Friend WithEvents tabMain As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents pctDownArrow1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblTreesPlot As System.Windows.Forms.Label
    Friend WithEvents pctDownArrow2 As System.Windows.Forms.PictureBox
    Friend WithEvents txtLOLastUpdate As System.Windows.Forms.TextBox
    Friend WithEvents lblLOLastUpdate As System.Windows.Forms.Label
    Friend WithEvents txtLOState As System.Windows.Forms.TextBox
    Friend WithEvents txtLOCreated As System.Windows.Forms.TextBox
    Friend WithEvents txtLOEMail As System.Windows.Forms.TextBox
    Friend WithEvents txtLOPhone As System.Windows.Forms.TextBox
    Friend WithEvents txtLOPostalCode As System.Windows.Forms.TextBox
    Friend WithEvents txtLOCity As System.Windows.Forms.TextBox
    Friend WithEvents txtLOAddr2 As System.Windows.Forms.TextBox
    Friend WithEvents txtLOAddr1 As System.Windows.Forms.TextBox
    Friend WithEvents txtLOName As System.Windows.Forms.TextBox
    Friend WithEvents cmbStandingTree As System.Windows.Forms.ComboBox
    Friend WithEvents lblLOCreated As System.Windows.Forms.Label
    Friend WithEvents lstLOUSA As System.Windows.Forms.ListBox
    Friend WithEvents cmbLOStates As System.Windows.Forms.ComboBox
    Friend WithEvents lblLOEMail As System.Windows.Forms.Label
    Friend WithEvents lblLOPhone As System.Windows.Forms.Label
    Friend WithEvents lblLOPostalCode As System.Windows.Forms.Label
    Friend WithEvents lblLOState As System.Windows.Forms.Label
    Friend WithEvents lblLOCity As System.Windows.Forms.Label
    Friend WithEvents lblLOAddress As System.Windows.Forms.Label
    Friend WithEvents lblLOName As System.Windows.Forms.Label
    Friend WithEvents grdLandOwners As System.Windows.Forms.DataGrid
    Friend WithEvents tabPage As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents txtPlotStandName As System.Windows.Forms.TextBox
    Friend WithEvents txtStandCreated As System.Windows.Forms.TextBox
    Friend WithEvents txtStandName As System.Windows.Forms.TextBox
    Friend WithEvents txtStandLastUpdate As System.Windows.Forms.TextBox
    Friend WithEvents lblStandLastUpdate As System.Windows.Forms.Label
    Friend WithEvents lblStandCreated As System.Windows.Forms.Label
    Friend WithEvents txtPlotLastUpdate As System.Windows.Forms.TextBox
    Friend WithEvents lblPlotLastUpdate As System.Windows.Forms.Label
    Friend WithEvents txtPlotCreated As System.Windows.Forms.TextBox
    Friend WithEvents lblPlotCreated As System.Windows.Forms.Label
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents pctRightArrow3 As System.Windows.Forms.PictureBox
    Friend WithEvents pctTrees As System.Windows.Forms.PictureBox
    Friend WithEvents lblPlotStandName As System.Windows.Forms.Label
    Friend WithEvents btnLOProp As System.Windows.Forms.Button
    Friend WithEvents btnPropLO As System.Windows.Forms.Button
    Friend WithEvents btnStandPlot As System.Windows.Forms.Button
    Friend WithEvents btnStandProp As System.Windows.Forms.Button
    Friend WithEvents btnPlotTree As System.Windows.Forms.Button
    Friend WithEvents lblTreeDiameter As System.Windows.Forms.Label
    Friend WithEvents lblTreequantity As System.Windows.Forms.Label
    Friend WithEvents lblTreeTenYear As System.Windows.Forms.Label
    Friend WithEvents lblTreeLength As System.Windows.Forms.Label
    Friend WithEvents lblTreeClass As System.Windows.Forms.Label
    Friend WithEvents lblTreeDBH As System.Windows.Forms.Label
    Friend WithEvents lblTreeSpecie As System.Windows.Forms.Label
    Friend WithEvents lblStandPropDescription As System.Windows.Forms.Label
    ''' <summary>
    ''' This panel holds the tree entry rows as one flat control list with nine controls per row in
    ''' a fixed slot order. Slot 1 is species, 2 DBH, 3 length, 4 class, 5 quantity, 6 ten-year
    ''' growth and 8 the split class text, while slots 0 and 7 are buttons. Row r starts at index r
    ''' * 9, so row 2 covers indexes 18 to 26 and its DBH box is index 20. Row removal and saving
    ''' find controls only by these positions, so adding, reordering or inserting a control in the
    ''' panel would shift every later lookup.
    ''' </summary>
    Friend WithEvents pnlTrees As System.Windows.Forms.Panel
    Friend WithEvents lblTreeHeight As System.Windows.Forms.Label
    Friend WithEvents itmScrnTrees As System.Windows.Forms.MenuItem
    Friend WithEvents itmEULA As System.Windows.Forms.MenuItem
    Friend WithEvents lblPropLOName As System.Windows.Forms.Label
    Friend WithEvents txtPropLOName As System.Windows.Forms.TextBox
    Friend WithEvents btnLOSearch As System.Windows.Forms.Button
    Friend WithEvents lblStandName As System.Windows.Forms.Label

    ''' <summary>
    ''' This is the same date that btnTreeNewPlot writes as a new plot's placeholder Created value
    ''' and that the previous-plot search starts from. Those places use the literal, not this
    ''' constant.
    ''' </summary>
    Const dtInitial As Date = #1/1/1900#

    ''' <summary>
    ''' Row removal sets this flag. A successful TreesSaveRtn clears it, and so does Reporting
    ''' before it saves the current selection. While it is True, each plot navigation button first
    ''' asks whether to save. Answering No moves on without saving, and a failed save keeps the
    ''' current plot.
    ''' </summary>
    Dim bChange As Boolean
    ''' <summary>
    ''' In this group the dt prefix marks a Date, while dtLandOwners through dtTrees further down
    ''' are DataTables. Check the declared type before reusing a name. Each of these fields starts
    ''' at the Date default, not at dtInitial, until something assigns it.
    ''' </summary>
    Dim dtLOSelect As Date, dtPropSelect As Date, dtStandSelect As Date, dtPlotSelect As Date, dtTreeSelect As Date

    ''' <summary>
    ''' These constants are the starting values for iRow, iYLoc and iTabIndex below. The running
    ''' values start at zero, not at these constants, until code assigns them. iYInc has no matching
    ''' constant here.
    ''' </summary>
    Const iColumns As Integer = 9
    ''' <summary>
    ''' iRow counts the tree rows in pnlTrees, and the panel holds iRow * 9 controls. For example,
    ''' with iRow = 3, removing the row at index 9 copies rows 2 and 3 up by one, deletes controls
    ''' 18 to 26 and leaves iRow = 2. When the panel empties, TreesAddColumn is called.
    ''' </summary>
    Const iInitRow As Integer = 0
    ''' <summary>
    ''' iYLoc is the top position for the next tree row. Removing a row subtracts iYInc from it, so
    ''' a later row takes the freed position rather than leaving a gap.
    ''' </summary>
    Const iInitYLoc As Integer = 8
    ''' <summary>
    ''' iTabIndex is the running tab order value for the tree entry rows, and this constant is where
    ''' that count begins.
    ''' </summary>
    Const iInitTabIndex As Integer = 5

    ''' <summary>
    ''' Holds the container for components that need disposal, and stays Nothing until something
    ''' creates it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

End Class
