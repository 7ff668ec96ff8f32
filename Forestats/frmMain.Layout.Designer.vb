Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.grpAdministration = New System.Windows.Forms.GroupBox()
        Me.pctPractices = New System.Windows.Forms.PictureBox()
        Me.pctSynchronize = New System.Windows.Forms.PictureBox()
        Me.pctExportData = New System.Windows.Forms.PictureBox()
        Me.pctUnitOfMeasure = New System.Windows.Forms.PictureBox()
        Me.pctTreeClasses = New System.Windows.Forms.PictureBox()
        Me.pctStates = New System.Windows.Forms.PictureBox()
        Me.pctSpecies = New System.Windows.Forms.PictureBox()
        Me.pctSlopes = New System.Windows.Forms.PictureBox()
        Me.pctPrisms = New System.Windows.Forms.PictureBox()
        Me.pctLicensing = New System.Windows.Forms.PictureBox()
        Me.grpSurveying = New System.Windows.Forms.GroupBox()
        Me.pctTrees = New System.Windows.Forms.PictureBox()
        Me.pctRightArrow3 = New System.Windows.Forms.PictureBox()
        Me.pctDownArrow2 = New System.Windows.Forms.PictureBox()
        Me.pctDownArrow1 = New System.Windows.Forms.PictureBox()
        Me.pctPlots = New System.Windows.Forms.PictureBox()
        Me.pctRightArrow2 = New System.Windows.Forms.PictureBox()
        Me.pctRightArrow1 = New System.Windows.Forms.PictureBox()
        Me.pctStands = New System.Windows.Forms.PictureBox()
        Me.pctReport = New System.Windows.Forms.PictureBox()
        Me.pctProperties = New System.Windows.Forms.PictureBox()
        Me.pctLandOwners = New System.Windows.Forms.PictureBox()
        Me.pctSurveyor = New System.Windows.Forms.PictureBox()
        Me.tabPage = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.btnLOSearch = New System.Windows.Forms.Button()
        Me.btnLOProp = New System.Windows.Forms.Button()
        Me.txtLOLastUpdate = New System.Windows.Forms.TextBox()
        Me.lblLOLastUpdate = New System.Windows.Forms.Label()
        Me.txtLOState = New System.Windows.Forms.TextBox()
        Me.txtLOCreated = New System.Windows.Forms.TextBox()
        Me.txtLOEMail = New System.Windows.Forms.TextBox()
        Me.txtLOPhone = New System.Windows.Forms.TextBox()
        Me.txtLOPostalCode = New System.Windows.Forms.TextBox()
        Me.txtLOCity = New System.Windows.Forms.TextBox()
        Me.txtLOAddr2 = New System.Windows.Forms.TextBox()
        Me.txtLOAddr1 = New System.Windows.Forms.TextBox()
        Me.txtLOName = New System.Windows.Forms.TextBox()
        Me.lblLOCreated = New System.Windows.Forms.Label()
        Me.lstLOUSA = New System.Windows.Forms.ListBox()
        Me.cmbLOStates = New System.Windows.Forms.ComboBox()
        Me.lblLOEMail = New System.Windows.Forms.Label()
        Me.lblLOPhone = New System.Windows.Forms.Label()
        Me.lblLOPostalCode = New System.Windows.Forms.Label()
        Me.lblLOState = New System.Windows.Forms.Label()
        Me.lblLOCity = New System.Windows.Forms.Label()
        Me.lblLOAddress = New System.Windows.Forms.Label()
        Me.lblLOName = New System.Windows.Forms.Label()
        Me.grdLandOwners = New System.Windows.Forms.DataGrid()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.chkPropTimber = New System.Windows.Forms.CheckBox()
        Me.lblPropTimber = New System.Windows.Forms.Label()
        Me.cmbPropRange = New System.Windows.Forms.ComboBox()
        Me.cmbPropTownship = New System.Windows.Forms.ComboBox()
        Me.cmbPropCounty = New System.Windows.Forms.ComboBox()
        Me.lstPropUSA = New System.Windows.Forms.ListBox()
        Me.txtPropState = New System.Windows.Forms.TextBox()
        Me.lblPropRange = New System.Windows.Forms.Label()
        Me.cmbPropStates = New System.Windows.Forms.ComboBox()
        Me.lblPropState = New System.Windows.Forms.Label()
        Me.lblPropLOName = New System.Windows.Forms.Label()
        Me.txtPropLOName = New System.Windows.Forms.TextBox()
        Me.btnPropLO = New System.Windows.Forms.Button()
        Me.lblPropCreated = New System.Windows.Forms.Label()
        Me.txtPropCreated = New System.Windows.Forms.TextBox()
        Me.txtPropLastUpdate = New System.Windows.Forms.TextBox()
        Me.lblPropLastUpdate = New System.Windows.Forms.Label()
        Me.lblPropCounty = New System.Windows.Forms.Label()
        Me.lblPropTownship = New System.Windows.Forms.Label()
        Me.txtPropSection = New System.Windows.Forms.TextBox()
        Me.lblPropSection = New System.Windows.Forms.Label()
        Me.lblPropDescription = New System.Windows.Forms.Label()
        Me.txtPropDescription = New System.Windows.Forms.TextBox()
        Me.grdProperties = New System.Windows.Forms.DataGrid()
        Me.btnPropStand = New System.Windows.Forms.Button()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.cmbPractice = New System.Windows.Forms.ComboBox()
        Me.txtStandYear = New System.Windows.Forms.TextBox()
        Me.lblStandYear = New System.Windows.Forms.Label()
        Me.lblStandPractice = New System.Windows.Forms.Label()
        Me.txtStandProperty = New System.Windows.Forms.TextBox()
        Me.lblStandPropDescription = New System.Windows.Forms.Label()
        Me.cmbStandingTree = New System.Windows.Forms.ComboBox()
        Me.lblStandName = New System.Windows.Forms.Label()
        Me.txtStandName = New System.Windows.Forms.TextBox()
        Me.txtStandLastUpdate = New System.Windows.Forms.TextBox()
        Me.lblStandLastUpdate = New System.Windows.Forms.Label()
        Me.txtStandCreated = New System.Windows.Forms.TextBox()
        Me.lblStandCreated = New System.Windows.Forms.Label()
        Me.calStandReadingDate = New System.Windows.Forms.DateTimePicker()
        Me.txtStandGPS = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbSlope = New System.Windows.Forms.ComboBox()
        Me.lblStandSlope = New System.Windows.Forms.Label()
        Me.cmbPrismFactor = New System.Windows.Forms.ComboBox()
        Me.lblStandPrismFactor = New System.Windows.Forms.Label()
        Me.btnStandPlot = New System.Windows.Forms.Button()
        Me.btnStandProp = New System.Windows.Forms.Button()
        Me.grdStands = New System.Windows.Forms.DataGrid()
        Me.txtStandAcreage = New System.Windows.Forms.TextBox()
        Me.lblStandAcreage = New System.Windows.Forms.Label()
        Me.lblStandDesc = New System.Windows.Forms.Label()
        Me.txtStandDesc = New System.Windows.Forms.TextBox()
        Me.lblReadingDate = New System.Windows.Forms.Label()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtPlotStandName = New System.Windows.Forms.TextBox()
        Me.lblPlotStandName = New System.Windows.Forms.Label()
        Me.txtPlotLastUpdate = New System.Windows.Forms.TextBox()
        Me.lblPlotLastUpdate = New System.Windows.Forms.Label()
        Me.txtPlotCreated = New System.Windows.Forms.TextBox()
        Me.lblPlotCreated = New System.Windows.Forms.Label()
        Me.btnPlotTree = New System.Windows.Forms.Button()
        Me.txtPlotProperty = New System.Windows.Forms.TextBox()
        Me.lblPlotProperty = New System.Windows.Forms.Label()
        Me.grdPlots = New System.Windows.Forms.DataGrid()
        Me.lblNote = New System.Windows.Forms.Label()
        Me.btnPlotStand = New System.Windows.Forms.Button()
        Me.grdTrees = New System.Windows.Forms.DataGrid()
        Me.txtPlotNotes = New System.Windows.Forms.TextBox()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtTreesPlot = New System.Windows.Forms.TextBox()
        Me.lblTreesPlot = New System.Windows.Forms.Label()
        Me.lblTreeDiameter = New System.Windows.Forms.Label()
        Me.lblTreequantity = New System.Windows.Forms.Label()
        Me.lblTreeTenYear = New System.Windows.Forms.Label()
        Me.lblTreeLength = New System.Windows.Forms.Label()
        Me.lblTreeClass = New System.Windows.Forms.Label()
        Me.lblTreeDBH = New System.Windows.Forms.Label()
        Me.lblTreeSpecie = New System.Windows.Forms.Label()
        Me.pnlTrees = New System.Windows.Forms.Panel()
        Me.lblTreeHeight = New System.Windows.Forms.Label()
        Me.btnTreePlot = New System.Windows.Forms.Button()
        Me.btnTreePrevPlot = New System.Windows.Forms.Button()
        Me.btnTreeNextPlot = New System.Windows.Forms.Button()
        Me.btnTreeNewPlot = New System.Windows.Forms.Button()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.btnReports = New System.Windows.Forms.Button()
        Me.lblReports = New System.Windows.Forms.Label()
        Me.lblRptWaiting = New System.Windows.Forms.Label()
        Me.cmbReports = New System.Windows.Forms.ComboBox()
        Me.vwrReports = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        Me.mnuMain = New System.Windows.Forms.MainMenu()
        Me.itmScreens = New System.Windows.Forms.MenuItem()
        Me.itmScrnSurveyor = New System.Windows.Forms.MenuItem()
        Me.itmScrnLandOwners = New System.Windows.Forms.MenuItem()
        Me.itmScrnProperties = New System.Windows.Forms.MenuItem()
        Me.itmScrnTreeStands = New System.Windows.Forms.MenuItem()
        Me.itmScrnTreePlots = New System.Windows.Forms.MenuItem()
        Me.itmScrnTrees = New System.Windows.Forms.MenuItem()
        Me.itmScrnReports = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.itmScrnPractices = New System.Windows.Forms.MenuItem()
        Me.itmScrnPrisms = New System.Windows.Forms.MenuItem()
        Me.itmScrnSlopes = New System.Windows.Forms.MenuItem()
        Me.itmScrnSpecies = New System.Windows.Forms.MenuItem()
        Me.itmScrnStates = New System.Windows.Forms.MenuItem()
        Me.itmScrnTreeClasses = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.itmScrnLicensing = New System.Windows.Forms.MenuItem()
        Me.itmScrnUnitofMeasure = New System.Windows.Forms.MenuItem()
        Me.itmScrnExportData = New System.Windows.Forms.MenuItem()
        Me.itmScrnSynchronize = New System.Windows.Forms.MenuItem()
        Me.itmSave = New System.Windows.Forms.MenuItem()
        Me.itmCancel = New System.Windows.Forms.MenuItem()
        Me.itmDelete = New System.Windows.Forms.MenuItem()
        Me.itmReset = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.itmAbout = New System.Windows.Forms.MenuItem()
        Me.itmEULA = New System.Windows.Forms.MenuItem()
        Me.itmExit = New System.Windows.Forms.MenuItem()
        Me.tabMain = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.grpAdministration.SuspendLayout()
        Me.grpSurveying.SuspendLayout()
        Me.tabPage.SuspendLayout()
        CType(Me.grdLandOwners, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.grdProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.grdStands, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl5.SuspendLayout()
        CType(Me.grdPlots, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdTrees, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl6.SuspendLayout()
        Me.UltraTabPageControl7.SuspendLayout()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.grpAdministration)
        Me.UltraTabPageControl1.Controls.Add(Me.grpSurveying)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(2, 24)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(788, 526)
        '
        'grpAdministration
        '
        Me.grpAdministration.BackColor = System.Drawing.Color.White
        Me.grpAdministration.Controls.Add(Me.pctPractices)
        Me.grpAdministration.Controls.Add(Me.pctSynchronize)
        Me.grpAdministration.Controls.Add(Me.pctExportData)
        Me.grpAdministration.Controls.Add(Me.pctUnitOfMeasure)
        Me.grpAdministration.Controls.Add(Me.pctTreeClasses)
        Me.grpAdministration.Controls.Add(Me.pctStates)
        Me.grpAdministration.Controls.Add(Me.pctSpecies)
        Me.grpAdministration.Controls.Add(Me.pctSlopes)
        Me.grpAdministration.Controls.Add(Me.pctPrisms)
        Me.grpAdministration.Controls.Add(Me.pctLicensing)
        Me.grpAdministration.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpAdministration.Location = New System.Drawing.Point(488, 56)
        Me.grpAdministration.Name = "grpAdministration"
        Me.grpAdministration.Size = New System.Drawing.Size(280, 408)
        Me.grpAdministration.TabIndex = 3
        Me.grpAdministration.TabStop = False
        Me.grpAdministration.Text = "Administration"
        '
        'pctPractices
        '
        Me.pctPractices.Image = CType(resources.GetObject("pctPractices.Image"), System.Drawing.Image)
        Me.pctPractices.Location = New System.Drawing.Point(40, 48)
        Me.pctPractices.Name = "pctPractices"
        Me.pctPractices.Size = New System.Drawing.Size(72, 64)
        Me.pctPractices.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctPractices.TabIndex = 9
        Me.pctPractices.TabStop = False
        '
        'pctSynchronize
        '
        Me.pctSynchronize.Image = CType(resources.GetObject("pctSynchronize.Image"), System.Drawing.Image)
        Me.pctSynchronize.Location = New System.Drawing.Point(168, 336)
        Me.pctSynchronize.Name = "pctSynchronize"
        Me.pctSynchronize.Size = New System.Drawing.Size(72, 64)
        Me.pctSynchronize.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctSynchronize.TabIndex = 8
        Me.pctSynchronize.TabStop = False
        '
        'pctExportData
        '
        Me.pctExportData.Image = CType(resources.GetObject("pctExportData.Image"), System.Drawing.Image)
        Me.pctExportData.Location = New System.Drawing.Point(168, 264)
        Me.pctExportData.Name = "pctExportData"
        Me.pctExportData.Size = New System.Drawing.Size(72, 64)
        Me.pctExportData.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctExportData.TabIndex = 7
        Me.pctExportData.TabStop = False
        '
        'pctUnitOfMeasure
        '
        Me.pctUnitOfMeasure.Image = CType(resources.GetObject("pctUnitOfMeasure.Image"), System.Drawing.Image)
        Me.pctUnitOfMeasure.Location = New System.Drawing.Point(168, 192)
        Me.pctUnitOfMeasure.Name = "pctUnitOfMeasure"
        Me.pctUnitOfMeasure.Size = New System.Drawing.Size(72, 64)
        Me.pctUnitOfMeasure.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctUnitOfMeasure.TabIndex = 6
        Me.pctUnitOfMeasure.TabStop = False
        '
        'pctTreeClasses
        '
        Me.pctTreeClasses.Image = CType(resources.GetObject("pctTreeClasses.Image"), System.Drawing.Image)
        Me.pctTreeClasses.Location = New System.Drawing.Point(168, 48)
        Me.pctTreeClasses.Name = "pctTreeClasses"
        Me.pctTreeClasses.Size = New System.Drawing.Size(72, 64)
        Me.pctTreeClasses.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctTreeClasses.TabIndex = 5
        Me.pctTreeClasses.TabStop = False
        '
        'pctStates
        '
        Me.pctStates.Image = CType(resources.GetObject("pctStates.Image"), System.Drawing.Image)
        Me.pctStates.Location = New System.Drawing.Point(40, 336)
        Me.pctStates.Name = "pctStates"
        Me.pctStates.Size = New System.Drawing.Size(72, 64)
        Me.pctStates.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctStates.TabIndex = 4
        Me.pctStates.TabStop = False
        '
        'pctSpecies
        '
        Me.pctSpecies.Image = CType(resources.GetObject("pctSpecies.Image"), System.Drawing.Image)
        Me.pctSpecies.Location = New System.Drawing.Point(40, 264)
        Me.pctSpecies.Name = "pctSpecies"
        Me.pctSpecies.Size = New System.Drawing.Size(72, 64)
        Me.pctSpecies.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctSpecies.TabIndex = 3
        Me.pctSpecies.TabStop = False
        '
        'pctSlopes
        '
        Me.pctSlopes.Image = CType(resources.GetObject("pctSlopes.Image"), System.Drawing.Image)
        Me.pctSlopes.Location = New System.Drawing.Point(40, 192)
        Me.pctSlopes.Name = "pctSlopes"
        Me.pctSlopes.Size = New System.Drawing.Size(72, 64)
        Me.pctSlopes.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctSlopes.TabIndex = 2
        Me.pctSlopes.TabStop = False
        '
        'pctPrisms
        '
        Me.pctPrisms.Image = CType(resources.GetObject("pctPrisms.Image"), System.Drawing.Image)
        Me.pctPrisms.Location = New System.Drawing.Point(40, 120)
        Me.pctPrisms.Name = "pctPrisms"
        Me.pctPrisms.Size = New System.Drawing.Size(72, 64)
        Me.pctPrisms.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctPrisms.TabIndex = 1
        Me.pctPrisms.TabStop = False
        '
        'pctLicensing
        '
        Me.pctLicensing.Image = CType(resources.GetObject("pctLicensing.Image"), System.Drawing.Image)
        Me.pctLicensing.Location = New System.Drawing.Point(168, 120)
        Me.pctLicensing.Name = "pctLicensing"
        Me.pctLicensing.Size = New System.Drawing.Size(72, 64)
        Me.pctLicensing.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctLicensing.TabIndex = 0
        Me.pctLicensing.TabStop = False
        '
        'grpSurveying
        '
        Me.grpSurveying.BackColor = System.Drawing.Color.White
        Me.grpSurveying.Controls.Add(Me.pctTrees)
        Me.grpSurveying.Controls.Add(Me.pctRightArrow3)
        Me.grpSurveying.Controls.Add(Me.pctDownArrow2)
        Me.grpSurveying.Controls.Add(Me.pctDownArrow1)
        Me.grpSurveying.Controls.Add(Me.pctPlots)
        Me.grpSurveying.Controls.Add(Me.pctRightArrow2)
        Me.grpSurveying.Controls.Add(Me.pctRightArrow1)
        Me.grpSurveying.Controls.Add(Me.pctStands)
        Me.grpSurveying.Controls.Add(Me.pctReport)
        Me.grpSurveying.Controls.Add(Me.pctProperties)
        Me.grpSurveying.Controls.Add(Me.pctLandOwners)
        Me.grpSurveying.Controls.Add(Me.pctSurveyor)
        Me.grpSurveying.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpSurveying.Location = New System.Drawing.Point(24, 56)
        Me.grpSurveying.Name = "grpSurveying"
        Me.grpSurveying.Size = New System.Drawing.Size(440, 408)
        Me.grpSurveying.TabIndex = 2
        Me.grpSurveying.TabStop = False
        Me.grpSurveying.Text = "Surveying"
        '
        'pctTrees
        '
        Me.pctTrees.Image = CType(resources.GetObject("pctTrees.Image"), System.Drawing.Image)
        Me.pctTrees.Location = New System.Drawing.Point(360, 184)
        Me.pctTrees.Name = "pctTrees"
        Me.pctTrees.Size = New System.Drawing.Size(72, 64)
        Me.pctTrees.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctTrees.TabIndex = 15
        Me.pctTrees.TabStop = False
        '
        'pctRightArrow3
        '
        Me.pctRightArrow3.Image = CType(resources.GetObject("pctRightArrow3.Image"), System.Drawing.Image)
        Me.pctRightArrow3.Location = New System.Drawing.Point(328, 200)
        Me.pctRightArrow3.Name = "pctRightArrow3"
        Me.pctRightArrow3.Size = New System.Drawing.Size(32, 24)
        Me.pctRightArrow3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctRightArrow3.TabIndex = 14
        Me.pctRightArrow3.TabStop = False
        '
        'pctDownArrow2
        '
        Me.pctDownArrow2.Image = CType(resources.GetObject("pctDownArrow2.Image"), System.Drawing.Image)
        Me.pctDownArrow2.Location = New System.Drawing.Point(32, 264)
        Me.pctDownArrow2.Name = "pctDownArrow2"
        Me.pctDownArrow2.Size = New System.Drawing.Size(24, 48)
        Me.pctDownArrow2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctDownArrow2.TabIndex = 13
        Me.pctDownArrow2.TabStop = False
        '
        'pctDownArrow1
        '
        Me.pctDownArrow1.Image = CType(resources.GetObject("pctDownArrow1.Image"), System.Drawing.Image)
        Me.pctDownArrow1.Location = New System.Drawing.Point(32, 120)
        Me.pctDownArrow1.Name = "pctDownArrow1"
        Me.pctDownArrow1.Size = New System.Drawing.Size(24, 48)
        Me.pctDownArrow1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctDownArrow1.TabIndex = 12
        Me.pctDownArrow1.TabStop = False
        '
        'pctPlots
        '
        Me.pctPlots.Image = CType(resources.GetObject("pctPlots.Image"), System.Drawing.Image)
        Me.pctPlots.Location = New System.Drawing.Point(248, 184)
        Me.pctPlots.Name = "pctPlots"
        Me.pctPlots.Size = New System.Drawing.Size(72, 64)
        Me.pctPlots.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctPlots.TabIndex = 11
        Me.pctPlots.TabStop = False
        '
        'pctRightArrow2
        '
        Me.pctRightArrow2.Image = CType(resources.GetObject("pctRightArrow2.Image"), System.Drawing.Image)
        Me.pctRightArrow2.Location = New System.Drawing.Point(208, 200)
        Me.pctRightArrow2.Name = "pctRightArrow2"
        Me.pctRightArrow2.Size = New System.Drawing.Size(32, 24)
        Me.pctRightArrow2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctRightArrow2.TabIndex = 10
        Me.pctRightArrow2.TabStop = False
        '
        'pctRightArrow1
        '
        Me.pctRightArrow1.Image = CType(resources.GetObject("pctRightArrow1.Image"), System.Drawing.Image)
        Me.pctRightArrow1.Location = New System.Drawing.Point(88, 200)
        Me.pctRightArrow1.Name = "pctRightArrow1"
        Me.pctRightArrow1.Size = New System.Drawing.Size(32, 24)
        Me.pctRightArrow1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctRightArrow1.TabIndex = 9
        Me.pctRightArrow1.TabStop = False
        '
        'pctStands
        '
        Me.pctStands.Image = CType(resources.GetObject("pctStands.Image"), System.Drawing.Image)
        Me.pctStands.Location = New System.Drawing.Point(128, 184)
        Me.pctStands.Name = "pctStands"
        Me.pctStands.Size = New System.Drawing.Size(72, 64)
        Me.pctStands.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctStands.TabIndex = 8
        Me.pctStands.TabStop = False
        '
        'pctReport
        '
        Me.pctReport.Image = CType(resources.GetObject("pctReport.Image"), System.Drawing.Image)
        Me.pctReport.Location = New System.Drawing.Point(8, 328)
        Me.pctReport.Name = "pctReport"
        Me.pctReport.Size = New System.Drawing.Size(72, 64)
        Me.pctReport.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctReport.TabIndex = 6
        Me.pctReport.TabStop = False
        '
        'pctProperties
        '
        Me.pctProperties.Image = CType(resources.GetObject("pctProperties.Image"), System.Drawing.Image)
        Me.pctProperties.Location = New System.Drawing.Point(8, 184)
        Me.pctProperties.Name = "pctProperties"
        Me.pctProperties.Size = New System.Drawing.Size(72, 64)
        Me.pctProperties.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctProperties.TabIndex = 5
        Me.pctProperties.TabStop = False
        '
        'pctLandOwners
        '
        Me.pctLandOwners.Image = CType(resources.GetObject("pctLandOwners.Image"), System.Drawing.Image)
        Me.pctLandOwners.Location = New System.Drawing.Point(8, 40)
        Me.pctLandOwners.Name = "pctLandOwners"
        Me.pctLandOwners.Size = New System.Drawing.Size(72, 64)
        Me.pctLandOwners.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctLandOwners.TabIndex = 3
        Me.pctLandOwners.TabStop = False
        '
        'pctSurveyor
        '
        Me.pctSurveyor.Image = CType(resources.GetObject("pctSurveyor.Image"), System.Drawing.Image)
        Me.pctSurveyor.Location = New System.Drawing.Point(360, 40)
        Me.pctSurveyor.Name = "pctSurveyor"
        Me.pctSurveyor.Size = New System.Drawing.Size(72, 64)
        Me.pctSurveyor.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctSurveyor.TabIndex = 2
        Me.pctSurveyor.TabStop = False
        '
        'tabPage
        '
        Me.tabPage.Controls.Add(Me.btnLOSearch)
        Me.tabPage.Controls.Add(Me.btnLOProp)
        Me.tabPage.Controls.Add(Me.txtLOLastUpdate)
        Me.tabPage.Controls.Add(Me.lblLOLastUpdate)
        Me.tabPage.Controls.Add(Me.txtLOState)
        Me.tabPage.Controls.Add(Me.txtLOCreated)
        Me.tabPage.Controls.Add(Me.txtLOEMail)
        Me.tabPage.Controls.Add(Me.txtLOPhone)
        Me.tabPage.Controls.Add(Me.txtLOPostalCode)
        Me.tabPage.Controls.Add(Me.txtLOCity)
        Me.tabPage.Controls.Add(Me.txtLOAddr2)
        Me.tabPage.Controls.Add(Me.txtLOAddr1)
        Me.tabPage.Controls.Add(Me.txtLOName)
        Me.tabPage.Controls.Add(Me.lblLOCreated)
        Me.tabPage.Controls.Add(Me.lstLOUSA)
        Me.tabPage.Controls.Add(Me.cmbLOStates)
        Me.tabPage.Controls.Add(Me.lblLOEMail)
        Me.tabPage.Controls.Add(Me.lblLOPhone)
        Me.tabPage.Controls.Add(Me.lblLOPostalCode)
        Me.tabPage.Controls.Add(Me.lblLOState)
        Me.tabPage.Controls.Add(Me.lblLOCity)
        Me.tabPage.Controls.Add(Me.lblLOAddress)
        Me.tabPage.Controls.Add(Me.lblLOName)
        Me.tabPage.Controls.Add(Me.grdLandOwners)
        Me.tabPage.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPage.Name = "tabPage"
        Me.tabPage.Size = New System.Drawing.Size(788, 526)
        '
        'btnLOSearch
        '
        Me.btnLOSearch.BackColor = System.Drawing.Color.LightGray
        Me.btnLOSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLOSearch.Location = New System.Drawing.Point(672, 120)
        Me.btnLOSearch.Name = "btnLOSearch"
        Me.btnLOSearch.Size = New System.Drawing.Size(96, 32)
        Me.btnLOSearch.TabIndex = 10
        Me.btnLOSearch.Text = "Search"
        '
        'btnLOProp
        '
        Me.btnLOProp.BackColor = System.Drawing.Color.LightGray
        Me.btnLOProp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLOProp.Location = New System.Drawing.Point(672, 184)
        Me.btnLOProp.Name = "btnLOProp"
        Me.btnLOProp.Size = New System.Drawing.Size(96, 32)
        Me.btnLOProp.TabIndex = 11
        Me.btnLOProp.Text = "Next"
        '
        'txtLOLastUpdate
        '
        Me.txtLOLastUpdate.Location = New System.Drawing.Point(400, 192)
        Me.txtLOLastUpdate.MaxLength = 30
        Me.txtLOLastUpdate.Name = "txtLOLastUpdate"
        Me.txtLOLastUpdate.ReadOnly = True
        Me.txtLOLastUpdate.Size = New System.Drawing.Size(196, 20)
        Me.txtLOLastUpdate.TabIndex = 93
        Me.txtLOLastUpdate.TabStop = False
        Me.txtLOLastUpdate.Text = ""
        '
        'lblLOLastUpdate
        '
        Me.lblLOLastUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLOLastUpdate.Location = New System.Drawing.Point(320, 200)
        Me.lblLOLastUpdate.Name = "lblLOLastUpdate"
        Me.lblLOLastUpdate.Size = New System.Drawing.Size(72, 16)
        Me.lblLOLastUpdate.TabIndex = 92
        Me.lblLOLastUpdate.Text = "Last Update:"
        '
        'txtLOState
        '
        Me.txtLOState.Location = New System.Drawing.Point(376, 128)
        Me.txtLOState.MaxLength = 2
        Me.txtLOState.Name = "txtLOState"
        Me.txtLOState.Size = New System.Drawing.Size(32, 20)
        Me.txtLOState.TabIndex = 5
        Me.txtLOState.Text = ""
        '
        'txtLOCreated
        '
        Me.txtLOCreated.Location = New System.Drawing.Point(120, 192)
        Me.txtLOCreated.MaxLength = 30
        Me.txtLOCreated.Name = "txtLOCreated"
        Me.txtLOCreated.ReadOnly = True
        Me.txtLOCreated.Size = New System.Drawing.Size(196, 20)
        Me.txtLOCreated.TabIndex = 90
        Me.txtLOCreated.TabStop = False
        Me.txtLOCreated.Text = ""
        '
        'txtLOEMail
        '
        Me.txtLOEMail.Location = New System.Drawing.Point(296, 160)
        Me.txtLOEMail.MaxLength = 50
        Me.txtLOEMail.Name = "txtLOEMail"
        Me.txtLOEMail.Size = New System.Drawing.Size(304, 20)
        Me.txtLOEMail.TabIndex = 8
        Me.txtLOEMail.Text = ""
        '
        'txtLOPhone
        '
        Me.txtLOPhone.Location = New System.Drawing.Point(120, 160)
        Me.txtLOPhone.MaxLength = 12
        Me.txtLOPhone.Name = "txtLOPhone"
        Me.txtLOPhone.Size = New System.Drawing.Size(80, 20)
        Me.txtLOPhone.TabIndex = 7
        Me.txtLOPhone.Text = ""
        '
        'txtLOPostalCode
        '
        Me.txtLOPostalCode.Location = New System.Drawing.Point(528, 128)
        Me.txtLOPostalCode.MaxLength = 10
        Me.txtLOPostalCode.Name = "txtLOPostalCode"
        Me.txtLOPostalCode.Size = New System.Drawing.Size(72, 20)
        Me.txtLOPostalCode.TabIndex = 6
        Me.txtLOPostalCode.Text = ""
        '
        'txtLOCity
        '
        Me.txtLOCity.Location = New System.Drawing.Point(120, 128)
        Me.txtLOCity.MaxLength = 30
        Me.txtLOCity.Name = "txtLOCity"
        Me.txtLOCity.Size = New System.Drawing.Size(192, 20)
        Me.txtLOCity.TabIndex = 4
        Me.txtLOCity.Text = ""
        '
        'txtLOAddr2
        '
        Me.txtLOAddr2.Location = New System.Drawing.Point(120, 96)
        Me.txtLOAddr2.MaxLength = 50
        Me.txtLOAddr2.Name = "txtLOAddr2"
        Me.txtLOAddr2.Size = New System.Drawing.Size(192, 20)
        Me.txtLOAddr2.TabIndex = 3
        Me.txtLOAddr2.Text = ""
        '
        'txtLOAddr1
        '
        Me.txtLOAddr1.Location = New System.Drawing.Point(120, 64)
        Me.txtLOAddr1.MaxLength = 50
        Me.txtLOAddr1.Name = "txtLOAddr1"
        Me.txtLOAddr1.Size = New System.Drawing.Size(192, 20)
        Me.txtLOAddr1.TabIndex = 2
        Me.txtLOAddr1.Text = ""
        '
        'txtLOName
        '
        Me.txtLOName.Location = New System.Drawing.Point(120, 32)
        Me.txtLOName.MaxLength = 50
        Me.txtLOName.Name = "txtLOName"
        Me.txtLOName.Size = New System.Drawing.Size(192, 20)
        Me.txtLOName.TabIndex = 1
        Me.txtLOName.Text = ""
        '
        'lblLOCreated
        '
        Me.lblLOCreated.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLOCreated.Location = New System.Drawing.Point(24, 200)
        Me.lblLOCreated.Name = "lblLOCreated"
        Me.lblLOCreated.Size = New System.Drawing.Size(52, 16)
        Me.lblLOCreated.TabIndex = 89
        Me.lblLOCreated.Text = "Created:"
        '
        'lstLOUSA
        '
        Me.lstLOUSA.Location = New System.Drawing.Point(448, 96)
        Me.lstLOUSA.Name = "lstLOUSA"
        Me.lstLOUSA.Size = New System.Drawing.Size(120, 4)
        Me.lstLOUSA.TabIndex = 88
        Me.lstLOUSA.Visible = False
        '
        'cmbLOStates
        '
        Me.cmbLOStates.AllowDrop = True
        Me.cmbLOStates.Location = New System.Drawing.Point(376, 128)
        Me.cmbLOStates.Name = "cmbLOStates"
        Me.cmbLOStates.Size = New System.Drawing.Size(48, 21)
        Me.cmbLOStates.TabIndex = 5
        '
        'lblLOEMail
        '
        Me.lblLOEMail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLOEMail.Location = New System.Drawing.Point(240, 168)
        Me.lblLOEMail.Name = "lblLOEMail"
        Me.lblLOEMail.Size = New System.Drawing.Size(48, 16)
        Me.lblLOEMail.TabIndex = 87
        Me.lblLOEMail.Text = "E-Mail:"
        '
        'lblLOPhone
        '
        Me.lblLOPhone.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLOPhone.Location = New System.Drawing.Point(32, 168)
        Me.lblLOPhone.Name = "lblLOPhone"
        Me.lblLOPhone.Size = New System.Drawing.Size(48, 16)
        Me.lblLOPhone.TabIndex = 86
        Me.lblLOPhone.Text = "Phone:"
        '
        'lblLOPostalCode
        '
        Me.lblLOPostalCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLOPostalCode.Location = New System.Drawing.Point(440, 136)
        Me.lblLOPostalCode.Name = "lblLOPostalCode"
        Me.lblLOPostalCode.Size = New System.Drawing.Size(80, 16)
        Me.lblLOPostalCode.TabIndex = 85
        Me.lblLOPostalCode.Text = "Zip Code:"
        '
        'lblLOState
        '
        Me.lblLOState.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLOState.Location = New System.Drawing.Point(312, 136)
        Me.lblLOState.Name = "lblLOState"
        Me.lblLOState.Size = New System.Drawing.Size(56, 16)
        Me.lblLOState.TabIndex = 84
        Me.lblLOState.Text = "State:"
        '
        'lblLOCity
        '
        Me.lblLOCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLOCity.Location = New System.Drawing.Point(32, 128)
        Me.lblLOCity.Name = "lblLOCity"
        Me.lblLOCity.Size = New System.Drawing.Size(36, 16)
        Me.lblLOCity.TabIndex = 81
        Me.lblLOCity.Text = "City:"
        '
        'lblLOAddress
        '
        Me.lblLOAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLOAddress.Location = New System.Drawing.Point(32, 64)
        Me.lblLOAddress.Name = "lblLOAddress"
        Me.lblLOAddress.Size = New System.Drawing.Size(56, 16)
        Me.lblLOAddress.TabIndex = 78
        Me.lblLOAddress.Text = "Address:"
        '
        'lblLOName
        '
        Me.lblLOName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLOName.Location = New System.Drawing.Point(32, 40)
        Me.lblLOName.Name = "lblLOName"
        Me.lblLOName.Size = New System.Drawing.Size(40, 16)
        Me.lblLOName.TabIndex = 74
        Me.lblLOName.Text = "Name:"
        '
        'grdLandOwners
        '
        Me.grdLandOwners.DataMember = ""
        Me.grdLandOwners.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdLandOwners.Location = New System.Drawing.Point(16, 224)
        Me.grdLandOwners.Name = "grdLandOwners"
        Me.grdLandOwners.PreferredColumnWidth = 162
        Me.grdLandOwners.ReadOnly = True
        Me.grdLandOwners.Size = New System.Drawing.Size(752, 288)
        Me.grdLandOwners.TabIndex = 8
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.chkPropTimber)
        Me.UltraTabPageControl3.Controls.Add(Me.lblPropTimber)
        Me.UltraTabPageControl3.Controls.Add(Me.cmbPropRange)
        Me.UltraTabPageControl3.Controls.Add(Me.cmbPropTownship)
        Me.UltraTabPageControl3.Controls.Add(Me.cmbPropCounty)
        Me.UltraTabPageControl3.Controls.Add(Me.lstPropUSA)
        Me.UltraTabPageControl3.Controls.Add(Me.txtPropState)
        Me.UltraTabPageControl3.Controls.Add(Me.lblPropRange)
        Me.UltraTabPageControl3.Controls.Add(Me.cmbPropStates)
        Me.UltraTabPageControl3.Controls.Add(Me.lblPropState)
        Me.UltraTabPageControl3.Controls.Add(Me.lblPropLOName)
        Me.UltraTabPageControl3.Controls.Add(Me.txtPropLOName)
        Me.UltraTabPageControl3.Controls.Add(Me.btnPropLO)
        Me.UltraTabPageControl3.Controls.Add(Me.lblPropCreated)
        Me.UltraTabPageControl3.Controls.Add(Me.txtPropCreated)
        Me.UltraTabPageControl3.Controls.Add(Me.txtPropLastUpdate)
        Me.UltraTabPageControl3.Controls.Add(Me.lblPropLastUpdate)
        Me.UltraTabPageControl3.Controls.Add(Me.lblPropCounty)
        Me.UltraTabPageControl3.Controls.Add(Me.lblPropTownship)
        Me.UltraTabPageControl3.Controls.Add(Me.txtPropSection)
        Me.UltraTabPageControl3.Controls.Add(Me.lblPropSection)
        Me.UltraTabPageControl3.Controls.Add(Me.lblPropDescription)
        Me.UltraTabPageControl3.Controls.Add(Me.txtPropDescription)
        Me.UltraTabPageControl3.Controls.Add(Me.grdProperties)
        Me.UltraTabPageControl3.Controls.Add(Me.btnPropStand)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(788, 526)
        '
        'chkPropTimber
        '
        Me.chkPropTimber.Location = New System.Drawing.Point(744, 108)
        Me.chkPropTimber.Name = "chkPropTimber"
        Me.chkPropTimber.Size = New System.Drawing.Size(16, 24)
        Me.chkPropTimber.TabIndex = 7
        '
        'lblPropTimber
        '
        Me.lblPropTimber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropTimber.Location = New System.Drawing.Point(696, 116)
        Me.lblPropTimber.Name = "lblPropTimber"
        Me.lblPropTimber.Size = New System.Drawing.Size(48, 16)
        Me.lblPropTimber.TabIndex = 106
        Me.lblPropTimber.Text = "Timber:"
        '
        'cmbPropRange
        '
        Me.cmbPropRange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cmbPropRange.Location = New System.Drawing.Point(280, 81)
        Me.cmbPropRange.MaxLength = 50
        Me.cmbPropRange.Name = "cmbPropRange"
        Me.cmbPropRange.Size = New System.Drawing.Size(136, 20)
        Me.cmbPropRange.TabIndex = 4
        '
        'cmbPropTownship
        '
        Me.cmbPropTownship.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cmbPropTownship.Location = New System.Drawing.Point(80, 81)
        Me.cmbPropTownship.MaxLength = 50
        Me.cmbPropTownship.Name = "cmbPropTownship"
        Me.cmbPropTownship.Size = New System.Drawing.Size(136, 20)
        Me.cmbPropTownship.TabIndex = 3
        '
        'cmbPropCounty
        '
        Me.cmbPropCounty.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cmbPropCounty.Location = New System.Drawing.Point(280, 49)
        Me.cmbPropCounty.MaxLength = 50
        Me.cmbPropCounty.Name = "cmbPropCounty"
        Me.cmbPropCounty.Size = New System.Drawing.Size(138, 20)
        Me.cmbPropCounty.TabIndex = 2
        '
        'lstPropUSA
        '
        Me.lstPropUSA.Location = New System.Drawing.Point(488, 48)
        Me.lstPropUSA.Name = "lstPropUSA"
        Me.lstPropUSA.Size = New System.Drawing.Size(112, 4)
        Me.lstPropUSA.TabIndex = 104
        Me.lstPropUSA.Visible = False
        '
        'txtPropState
        '
        Me.txtPropState.Location = New System.Drawing.Point(80, 49)
        Me.txtPropState.MaxLength = 2
        Me.txtPropState.Name = "txtPropState"
        Me.txtPropState.Size = New System.Drawing.Size(32, 20)
        Me.txtPropState.TabIndex = 1
        Me.txtPropState.Text = ""
        '
        'lblPropRange
        '
        Me.lblPropRange.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropRange.Location = New System.Drawing.Point(224, 85)
        Me.lblPropRange.Name = "lblPropRange"
        Me.lblPropRange.Size = New System.Drawing.Size(48, 16)
        Me.lblPropRange.TabIndex = 103
        Me.lblPropRange.Text = "Range:"
        '
        'cmbPropStates
        '
        Me.cmbPropStates.Location = New System.Drawing.Point(80, 48)
        Me.cmbPropStates.Name = "cmbPropStates"
        Me.cmbPropStates.Size = New System.Drawing.Size(48, 21)
        Me.cmbPropStates.TabIndex = 1
        '
        'lblPropState
        '
        Me.lblPropState.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropState.Location = New System.Drawing.Point(32, 56)
        Me.lblPropState.Name = "lblPropState"
        Me.lblPropState.Size = New System.Drawing.Size(40, 16)
        Me.lblPropState.TabIndex = 99
        Me.lblPropState.Text = "State:"
        '
        'lblPropLOName
        '
        Me.lblPropLOName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropLOName.Location = New System.Drawing.Point(6, 16)
        Me.lblPropLOName.Name = "lblPropLOName"
        Me.lblPropLOName.Size = New System.Drawing.Size(72, 16)
        Me.lblPropLOName.TabIndex = 98
        Me.lblPropLOName.Text = "LandOwner:"
        '
        'txtPropLOName
        '
        Me.txtPropLOName.Location = New System.Drawing.Point(78, 16)
        Me.txtPropLOName.Name = "txtPropLOName"
        Me.txtPropLOName.ReadOnly = True
        Me.txtPropLOName.Size = New System.Drawing.Size(338, 20)
        Me.txtPropLOName.TabIndex = 97
        Me.txtPropLOName.TabStop = False
        Me.txtPropLOName.Text = ""
        '
        'btnPropLO
        '
        Me.btnPropLO.BackColor = System.Drawing.Color.LightGray
        Me.btnPropLO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPropLO.Location = New System.Drawing.Point(584, 136)
        Me.btnPropLO.Name = "btnPropLO"
        Me.btnPropLO.Size = New System.Drawing.Size(96, 32)
        Me.btnPropLO.TabIndex = 9
        Me.btnPropLO.Text = "Previous"
        '
        'lblPropCreated
        '
        Me.lblPropCreated.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropCreated.Location = New System.Drawing.Point(8, 152)
        Me.lblPropCreated.Name = "lblPropCreated"
        Me.lblPropCreated.Size = New System.Drawing.Size(56, 16)
        Me.lblPropCreated.TabIndex = 95
        Me.lblPropCreated.Text = "Created:"
        '
        'txtPropCreated
        '
        Me.txtPropCreated.Location = New System.Drawing.Point(80, 144)
        Me.txtPropCreated.MaxLength = 30
        Me.txtPropCreated.Name = "txtPropCreated"
        Me.txtPropCreated.ReadOnly = True
        Me.txtPropCreated.Size = New System.Drawing.Size(196, 20)
        Me.txtPropCreated.TabIndex = 94
        Me.txtPropCreated.TabStop = False
        Me.txtPropCreated.Text = ""
        '
        'txtPropLastUpdate
        '
        Me.txtPropLastUpdate.Location = New System.Drawing.Point(376, 144)
        Me.txtPropLastUpdate.MaxLength = 30
        Me.txtPropLastUpdate.Name = "txtPropLastUpdate"
        Me.txtPropLastUpdate.ReadOnly = True
        Me.txtPropLastUpdate.Size = New System.Drawing.Size(196, 20)
        Me.txtPropLastUpdate.TabIndex = 89
        Me.txtPropLastUpdate.TabStop = False
        Me.txtPropLastUpdate.Text = ""
        '
        'lblPropLastUpdate
        '
        Me.lblPropLastUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropLastUpdate.Location = New System.Drawing.Point(288, 152)
        Me.lblPropLastUpdate.Name = "lblPropLastUpdate"
        Me.lblPropLastUpdate.Size = New System.Drawing.Size(80, 16)
        Me.lblPropLastUpdate.TabIndex = 88
        Me.lblPropLastUpdate.Text = "Last Updated:"
        '
        'lblPropCounty
        '
        Me.lblPropCounty.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropCounty.Location = New System.Drawing.Point(176, 56)
        Me.lblPropCounty.Name = "lblPropCounty"
        Me.lblPropCounty.Size = New System.Drawing.Size(96, 16)
        Me.lblPropCounty.TabIndex = 87
        Me.lblPropCounty.Text = "County/Principal:"
        '
        'lblPropTownship
        '
        Me.lblPropTownship.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropTownship.Location = New System.Drawing.Point(8, 88)
        Me.lblPropTownship.Name = "lblPropTownship"
        Me.lblPropTownship.Size = New System.Drawing.Size(72, 16)
        Me.lblPropTownship.TabIndex = 86
        Me.lblPropTownship.Text = "Township:"
        '
        'txtPropSection
        '
        Me.txtPropSection.Location = New System.Drawing.Point(80, 112)
        Me.txtPropSection.MaxLength = 50
        Me.txtPropSection.Name = "txtPropSection"
        Me.txtPropSection.Size = New System.Drawing.Size(240, 20)
        Me.txtPropSection.TabIndex = 5
        Me.txtPropSection.Text = ""
        '
        'lblPropSection
        '
        Me.lblPropSection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropSection.Location = New System.Drawing.Point(8, 120)
        Me.lblPropSection.Name = "lblPropSection"
        Me.lblPropSection.Size = New System.Drawing.Size(72, 16)
        Me.lblPropSection.TabIndex = 85
        Me.lblPropSection.Text = "Section:"
        '
        'lblPropDescription
        '
        Me.lblPropDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropDescription.Location = New System.Drawing.Point(344, 120)
        Me.lblPropDescription.Name = "lblPropDescription"
        Me.lblPropDescription.Size = New System.Drawing.Size(72, 16)
        Me.lblPropDescription.TabIndex = 84
        Me.lblPropDescription.Text = "Description:"
        '
        'txtPropDescription
        '
        Me.txtPropDescription.Location = New System.Drawing.Point(416, 112)
        Me.txtPropDescription.MaxLength = 50
        Me.txtPropDescription.Name = "txtPropDescription"
        Me.txtPropDescription.Size = New System.Drawing.Size(240, 20)
        Me.txtPropDescription.TabIndex = 6
        Me.txtPropDescription.Text = ""
        '
        'grdProperties
        '
        Me.grdProperties.DataMember = ""
        Me.grdProperties.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdProperties.Location = New System.Drawing.Point(16, 176)
        Me.grdProperties.Name = "grdProperties"
        Me.grdProperties.PreferredColumnWidth = 162
        Me.grdProperties.ReadOnly = True
        Me.grdProperties.Size = New System.Drawing.Size(752, 328)
        Me.grdProperties.TabIndex = 8
        '
        'btnPropStand
        '
        Me.btnPropStand.BackColor = System.Drawing.Color.LightGray
        Me.btnPropStand.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPropStand.Location = New System.Drawing.Point(688, 136)
        Me.btnPropStand.Name = "btnPropStand"
        Me.btnPropStand.Size = New System.Drawing.Size(96, 32)
        Me.btnPropStand.TabIndex = 10
        Me.btnPropStand.Text = "Next"
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.cmbPractice)
        Me.UltraTabPageControl4.Controls.Add(Me.txtStandYear)
        Me.UltraTabPageControl4.Controls.Add(Me.lblStandYear)
        Me.UltraTabPageControl4.Controls.Add(Me.lblStandPractice)
        Me.UltraTabPageControl4.Controls.Add(Me.txtStandProperty)
        Me.UltraTabPageControl4.Controls.Add(Me.lblStandPropDescription)
        Me.UltraTabPageControl4.Controls.Add(Me.cmbStandingTree)
        Me.UltraTabPageControl4.Controls.Add(Me.lblStandName)
        Me.UltraTabPageControl4.Controls.Add(Me.txtStandName)
        Me.UltraTabPageControl4.Controls.Add(Me.txtStandLastUpdate)
        Me.UltraTabPageControl4.Controls.Add(Me.lblStandLastUpdate)
        Me.UltraTabPageControl4.Controls.Add(Me.txtStandCreated)
        Me.UltraTabPageControl4.Controls.Add(Me.lblStandCreated)
        Me.UltraTabPageControl4.Controls.Add(Me.calStandReadingDate)
        Me.UltraTabPageControl4.Controls.Add(Me.txtStandGPS)
        Me.UltraTabPageControl4.Controls.Add(Me.Label2)
        Me.UltraTabPageControl4.Controls.Add(Me.cmbSlope)
        Me.UltraTabPageControl4.Controls.Add(Me.lblStandSlope)
        Me.UltraTabPageControl4.Controls.Add(Me.cmbPrismFactor)
        Me.UltraTabPageControl4.Controls.Add(Me.lblStandPrismFactor)
        Me.UltraTabPageControl4.Controls.Add(Me.btnStandPlot)
        Me.UltraTabPageControl4.Controls.Add(Me.btnStandProp)
        Me.UltraTabPageControl4.Controls.Add(Me.grdStands)
        Me.UltraTabPageControl4.Controls.Add(Me.txtStandAcreage)
        Me.UltraTabPageControl4.Controls.Add(Me.lblStandAcreage)
        Me.UltraTabPageControl4.Controls.Add(Me.lblStandDesc)
        Me.UltraTabPageControl4.Controls.Add(Me.txtStandDesc)
        Me.UltraTabPageControl4.Controls.Add(Me.lblReadingDate)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(788, 526)
        '
        'cmbPractice
        '
        Me.cmbPractice.Location = New System.Drawing.Point(88, 179)
        Me.cmbPractice.Name = "cmbPractice"
        Me.cmbPractice.Size = New System.Drawing.Size(304, 21)
        Me.cmbPractice.TabIndex = 9
        '
        'txtStandYear
        '
        Me.txtStandYear.Location = New System.Drawing.Point(452, 180)
        Me.txtStandYear.MaxLength = 4
        Me.txtStandYear.Name = "txtStandYear"
        Me.txtStandYear.Size = New System.Drawing.Size(52, 20)
        Me.txtStandYear.TabIndex = 10
        Me.txtStandYear.Text = ""
        '
        'lblStandYear
        '
        Me.lblStandYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStandYear.Location = New System.Drawing.Point(400, 184)
        Me.lblStandYear.Name = "lblStandYear"
        Me.lblStandYear.Size = New System.Drawing.Size(40, 16)
        Me.lblStandYear.TabIndex = 104
        Me.lblStandYear.Text = "Year:"
        '
        'lblStandPractice
        '
        Me.lblStandPractice.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStandPractice.Location = New System.Drawing.Point(8, 184)
        Me.lblStandPractice.Name = "lblStandPractice"
        Me.lblStandPractice.Size = New System.Drawing.Size(72, 16)
        Me.lblStandPractice.TabIndex = 103
        Me.lblStandPractice.Text = "Practice:"
        '
        'txtStandProperty
        '
        Me.txtStandProperty.Location = New System.Drawing.Point(88, 4)
        Me.txtStandProperty.Name = "txtStandProperty"
        Me.txtStandProperty.ReadOnly = True
        Me.txtStandProperty.Size = New System.Drawing.Size(416, 20)
        Me.txtStandProperty.TabIndex = 102
        Me.txtStandProperty.TabStop = False
        Me.txtStandProperty.Text = ""
        '
        'lblStandPropDescription
        '
        Me.lblStandPropDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStandPropDescription.Location = New System.Drawing.Point(8, 8)
        Me.lblStandPropDescription.Name = "lblStandPropDescription"
        Me.lblStandPropDescription.Size = New System.Drawing.Size(72, 16)
        Me.lblStandPropDescription.TabIndex = 101
        Me.lblStandPropDescription.Text = "Property:"
        '
        'cmbStandingTree
        '
        Me.cmbStandingTree.Location = New System.Drawing.Point(184, 64)
        Me.cmbStandingTree.Name = "cmbStandingTree"
        Me.cmbStandingTree.Size = New System.Drawing.Size(144, 21)
        Me.cmbStandingTree.TabIndex = 4
        '
        'lblStandName
        '
        Me.lblStandName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStandName.Location = New System.Drawing.Point(8, 32)
        Me.lblStandName.Name = "lblStandName"
        Me.lblStandName.Size = New System.Drawing.Size(48, 16)
        Me.lblStandName.TabIndex = 99
        Me.lblStandName.Text = "Name:"
        '
        'txtStandName
        '
        Me.txtStandName.Location = New System.Drawing.Point(88, 32)
        Me.txtStandName.MaxLength = 50
        Me.txtStandName.Name = "txtStandName"
        Me.txtStandName.Size = New System.Drawing.Size(416, 20)
        Me.txtStandName.TabIndex = 1
        Me.txtStandName.Text = ""
        '
        'txtStandLastUpdate
        '
        Me.txtStandLastUpdate.Location = New System.Drawing.Point(392, 208)
        Me.txtStandLastUpdate.MaxLength = 30
        Me.txtStandLastUpdate.Name = "txtStandLastUpdate"
        Me.txtStandLastUpdate.ReadOnly = True
        Me.txtStandLastUpdate.Size = New System.Drawing.Size(196, 20)
        Me.txtStandLastUpdate.TabIndex = 97
        Me.txtStandLastUpdate.TabStop = False
        Me.txtStandLastUpdate.Text = ""
        '
        'lblStandLastUpdate
        '
        Me.lblStandLastUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStandLastUpdate.Location = New System.Drawing.Point(312, 216)
        Me.lblStandLastUpdate.Name = "lblStandLastUpdate"
        Me.lblStandLastUpdate.Size = New System.Drawing.Size(72, 16)
        Me.lblStandLastUpdate.TabIndex = 96
        Me.lblStandLastUpdate.Text = "Last Update:"
        '
        'txtStandCreated
        '
        Me.txtStandCreated.Location = New System.Drawing.Point(112, 208)
        Me.txtStandCreated.MaxLength = 30
        Me.txtStandCreated.Name = "txtStandCreated"
        Me.txtStandCreated.ReadOnly = True
        Me.txtStandCreated.Size = New System.Drawing.Size(196, 20)
        Me.txtStandCreated.TabIndex = 95
        Me.txtStandCreated.TabStop = False
        Me.txtStandCreated.Text = ""
        '
        'lblStandCreated
        '
        Me.lblStandCreated.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStandCreated.Location = New System.Drawing.Point(16, 216)
        Me.lblStandCreated.Name = "lblStandCreated"
        Me.lblStandCreated.Size = New System.Drawing.Size(52, 16)
        Me.lblStandCreated.TabIndex = 94
        Me.lblStandCreated.Text = "Created:"
        '
        'calStandReadingDate
        '
        Me.calStandReadingDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.calStandReadingDate.Location = New System.Drawing.Point(634, 32)
        Me.calStandReadingDate.Name = "calStandReadingDate"
        Me.calStandReadingDate.Size = New System.Drawing.Size(104, 20)
        Me.calStandReadingDate.TabIndex = 2
        '
        'txtStandGPS
        '
        Me.txtStandGPS.Location = New System.Drawing.Point(272, 96)
        Me.txtStandGPS.MaxLength = 50
        Me.txtStandGPS.Name = "txtStandGPS"
        Me.txtStandGPS.Size = New System.Drawing.Size(232, 20)
        Me.txtStandGPS.TabIndex = 7
        Me.txtStandGPS.Text = ""
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(232, 100)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 16)
        Me.Label2.TabIndex = 48
        Me.Label2.Text = "GPS:"
        '
        'cmbSlope
        '
        Me.cmbSlope.AllowDrop = True
        Me.cmbSlope.Location = New System.Drawing.Point(96, 95)
        Me.cmbSlope.Name = "cmbSlope"
        Me.cmbSlope.Size = New System.Drawing.Size(48, 21)
        Me.cmbSlope.TabIndex = 6
        '
        'lblStandSlope
        '
        Me.lblStandSlope.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStandSlope.Location = New System.Drawing.Point(8, 100)
        Me.lblStandSlope.Name = "lblStandSlope"
        Me.lblStandSlope.Size = New System.Drawing.Size(40, 16)
        Me.lblStandSlope.TabIndex = 47
        Me.lblStandSlope.Text = "Slope:"
        '
        'cmbPrismFactor
        '
        Me.cmbPrismFactor.AllowDrop = True
        Me.cmbPrismFactor.Location = New System.Drawing.Point(456, 64)
        Me.cmbPrismFactor.Name = "cmbPrismFactor"
        Me.cmbPrismFactor.Size = New System.Drawing.Size(48, 21)
        Me.cmbPrismFactor.TabIndex = 5
        '
        'lblStandPrismFactor
        '
        Me.lblStandPrismFactor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStandPrismFactor.Location = New System.Drawing.Point(360, 69)
        Me.lblStandPrismFactor.Name = "lblStandPrismFactor"
        Me.lblStandPrismFactor.Size = New System.Drawing.Size(80, 16)
        Me.lblStandPrismFactor.TabIndex = 45
        Me.lblStandPrismFactor.Text = "Prism Factor:"
        '
        'btnStandPlot
        '
        Me.btnStandPlot.BackColor = System.Drawing.Color.LightGray
        Me.btnStandPlot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStandPlot.Location = New System.Drawing.Point(642, 168)
        Me.btnStandPlot.Name = "btnStandPlot"
        Me.btnStandPlot.Size = New System.Drawing.Size(96, 32)
        Me.btnStandPlot.TabIndex = 13
        Me.btnStandPlot.Text = "Next"
        '
        'btnStandProp
        '
        Me.btnStandProp.BackColor = System.Drawing.Color.LightGray
        Me.btnStandProp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStandProp.Location = New System.Drawing.Point(530, 168)
        Me.btnStandProp.Name = "btnStandProp"
        Me.btnStandProp.Size = New System.Drawing.Size(96, 32)
        Me.btnStandProp.TabIndex = 12
        Me.btnStandProp.Text = "Previous"
        '
        'grdStands
        '
        Me.grdStands.DataMember = ""
        Me.grdStands.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdStands.Location = New System.Drawing.Point(24, 240)
        Me.grdStands.Name = "grdStands"
        Me.grdStands.PreferredColumnWidth = 176
        Me.grdStands.ReadOnly = True
        Me.grdStands.Size = New System.Drawing.Size(744, 272)
        Me.grdStands.TabIndex = 11
        '
        'txtStandAcreage
        '
        Me.txtStandAcreage.Location = New System.Drawing.Point(96, 64)
        Me.txtStandAcreage.MaxLength = 7
        Me.txtStandAcreage.Name = "txtStandAcreage"
        Me.txtStandAcreage.Size = New System.Drawing.Size(52, 20)
        Me.txtStandAcreage.TabIndex = 3
        Me.txtStandAcreage.Text = ""
        '
        'lblStandAcreage
        '
        Me.lblStandAcreage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStandAcreage.Location = New System.Drawing.Point(8, 72)
        Me.lblStandAcreage.Name = "lblStandAcreage"
        Me.lblStandAcreage.Size = New System.Drawing.Size(96, 16)
        Me.lblStandAcreage.TabIndex = 44
        Me.lblStandAcreage.Text = "Stand   Acreage:"
        '
        'lblStandDesc
        '
        Me.lblStandDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStandDesc.Location = New System.Drawing.Point(8, 128)
        Me.lblStandDesc.Name = "lblStandDesc"
        Me.lblStandDesc.Size = New System.Drawing.Size(72, 16)
        Me.lblStandDesc.TabIndex = 43
        Me.lblStandDesc.Text = "Description:"
        '
        'txtStandDesc
        '
        Me.txtStandDesc.Location = New System.Drawing.Point(88, 128)
        Me.txtStandDesc.MaxLength = 255
        Me.txtStandDesc.Multiline = True
        Me.txtStandDesc.Name = "txtStandDesc"
        Me.txtStandDesc.Size = New System.Drawing.Size(416, 40)
        Me.txtStandDesc.TabIndex = 8
        Me.txtStandDesc.Text = ""
        '
        'lblReadingDate
        '
        Me.lblReadingDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReadingDate.Location = New System.Drawing.Point(514, 32)
        Me.lblReadingDate.Name = "lblReadingDate"
        Me.lblReadingDate.Size = New System.Drawing.Size(96, 16)
        Me.lblReadingDate.TabIndex = 38
        Me.lblReadingDate.Text = "Date of Reading:"
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.txtPlotStandName)
        Me.UltraTabPageControl5.Controls.Add(Me.lblPlotStandName)
        Me.UltraTabPageControl5.Controls.Add(Me.txtPlotLastUpdate)
        Me.UltraTabPageControl5.Controls.Add(Me.lblPlotLastUpdate)
        Me.UltraTabPageControl5.Controls.Add(Me.txtPlotCreated)
        Me.UltraTabPageControl5.Controls.Add(Me.lblPlotCreated)
        Me.UltraTabPageControl5.Controls.Add(Me.btnPlotTree)
        Me.UltraTabPageControl5.Controls.Add(Me.txtPlotProperty)
        Me.UltraTabPageControl5.Controls.Add(Me.lblPlotProperty)
        Me.UltraTabPageControl5.Controls.Add(Me.grdPlots)
        Me.UltraTabPageControl5.Controls.Add(Me.lblNote)
        Me.UltraTabPageControl5.Controls.Add(Me.btnPlotStand)
        Me.UltraTabPageControl5.Controls.Add(Me.grdTrees)
        Me.UltraTabPageControl5.Controls.Add(Me.txtPlotNotes)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(788, 526)
        '
        'txtPlotStandName
        '
        Me.txtPlotStandName.Location = New System.Drawing.Point(56, 8)
        Me.txtPlotStandName.Name = "txtPlotStandName"
        Me.txtPlotStandName.ReadOnly = True
        Me.txtPlotStandName.Size = New System.Drawing.Size(352, 20)
        Me.txtPlotStandName.TabIndex = 103
        Me.txtPlotStandName.TabStop = False
        Me.txtPlotStandName.Text = ""
        '
        'lblPlotStandName
        '
        Me.lblPlotStandName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlotStandName.Location = New System.Drawing.Point(16, 12)
        Me.lblPlotStandName.Name = "lblPlotStandName"
        Me.lblPlotStandName.Size = New System.Drawing.Size(40, 16)
        Me.lblPlotStandName.TabIndex = 102
        Me.lblPlotStandName.Text = "Stand:"
        '
        'txtPlotLastUpdate
        '
        Me.txtPlotLastUpdate.Location = New System.Drawing.Point(392, 88)
        Me.txtPlotLastUpdate.MaxLength = 30
        Me.txtPlotLastUpdate.Name = "txtPlotLastUpdate"
        Me.txtPlotLastUpdate.ReadOnly = True
        Me.txtPlotLastUpdate.Size = New System.Drawing.Size(196, 20)
        Me.txtPlotLastUpdate.TabIndex = 101
        Me.txtPlotLastUpdate.TabStop = False
        Me.txtPlotLastUpdate.Text = ""
        '
        'lblPlotLastUpdate
        '
        Me.lblPlotLastUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlotLastUpdate.Location = New System.Drawing.Point(312, 96)
        Me.lblPlotLastUpdate.Name = "lblPlotLastUpdate"
        Me.lblPlotLastUpdate.Size = New System.Drawing.Size(72, 16)
        Me.lblPlotLastUpdate.TabIndex = 100
        Me.lblPlotLastUpdate.Text = "Last Update:"
        '
        'txtPlotCreated
        '
        Me.txtPlotCreated.Location = New System.Drawing.Point(80, 88)
        Me.txtPlotCreated.MaxLength = 30
        Me.txtPlotCreated.Name = "txtPlotCreated"
        Me.txtPlotCreated.ReadOnly = True
        Me.txtPlotCreated.Size = New System.Drawing.Size(196, 20)
        Me.txtPlotCreated.TabIndex = 99
        Me.txtPlotCreated.TabStop = False
        Me.txtPlotCreated.Text = ""
        '
        'lblPlotCreated
        '
        Me.lblPlotCreated.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlotCreated.Location = New System.Drawing.Point(16, 96)
        Me.lblPlotCreated.Name = "lblPlotCreated"
        Me.lblPlotCreated.Size = New System.Drawing.Size(52, 16)
        Me.lblPlotCreated.TabIndex = 98
        Me.lblPlotCreated.Text = "Created:"
        '
        'btnPlotTree
        '
        Me.btnPlotTree.BackColor = System.Drawing.Color.LightGray
        Me.btnPlotTree.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPlotTree.Location = New System.Drawing.Point(650, 75)
        Me.btnPlotTree.Name = "btnPlotTree"
        Me.btnPlotTree.Size = New System.Drawing.Size(96, 32)
        Me.btnPlotTree.TabIndex = 5
        Me.btnPlotTree.Text = "Next"
        '
        'txtPlotProperty
        '
        Me.txtPlotProperty.Location = New System.Drawing.Point(42, -21)
        Me.txtPlotProperty.Name = "txtPlotProperty"
        Me.txtPlotProperty.ReadOnly = True
        Me.txtPlotProperty.Size = New System.Drawing.Size(688, 20)
        Me.txtPlotProperty.TabIndex = 92
        Me.txtPlotProperty.TabStop = False
        Me.txtPlotProperty.Text = ""
        '
        'lblPlotProperty
        '
        Me.lblPlotProperty.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlotProperty.Location = New System.Drawing.Point(-22, -13)
        Me.lblPlotProperty.Name = "lblPlotProperty"
        Me.lblPlotProperty.Size = New System.Drawing.Size(64, 16)
        Me.lblPlotProperty.TabIndex = 91
        Me.lblPlotProperty.Text = "Property:"
        '
        'grdPlots
        '
        Me.grdPlots.DataMember = ""
        Me.grdPlots.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdPlots.Location = New System.Drawing.Point(16, 272)
        Me.grdPlots.Name = "grdPlots"
        Me.grdPlots.PreferredColumnWidth = 219
        Me.grdPlots.ReadOnly = True
        Me.grdPlots.Size = New System.Drawing.Size(760, 232)
        Me.grdPlots.TabIndex = 3
        '
        'lblNote
        '
        Me.lblNote.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNote.Location = New System.Drawing.Point(16, 40)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(40, 16)
        Me.lblNote.TabIndex = 85
        Me.lblNote.Text = "Note:"
        '
        'btnPlotStand
        '
        Me.btnPlotStand.BackColor = System.Drawing.Color.LightGray
        Me.btnPlotStand.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPlotStand.Location = New System.Drawing.Point(648, 32)
        Me.btnPlotStand.Name = "btnPlotStand"
        Me.btnPlotStand.Size = New System.Drawing.Size(96, 32)
        Me.btnPlotStand.TabIndex = 4
        Me.btnPlotStand.Text = "Previous"
        '
        'grdTrees
        '
        Me.grdTrees.DataMember = ""
        Me.grdTrees.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdTrees.Location = New System.Drawing.Point(16, 120)
        Me.grdTrees.Name = "grdTrees"
        Me.grdTrees.PreferredColumnWidth = 100
        Me.grdTrees.ReadOnly = True
        Me.grdTrees.Size = New System.Drawing.Size(760, 128)
        Me.grdTrees.TabIndex = 2
        '
        'txtPlotNotes
        '
        Me.txtPlotNotes.Location = New System.Drawing.Point(56, 40)
        Me.txtPlotNotes.MaxLength = 255
        Me.txtPlotNotes.Multiline = True
        Me.txtPlotNotes.Name = "txtPlotNotes"
        Me.txtPlotNotes.Size = New System.Drawing.Size(528, 32)
        Me.txtPlotNotes.TabIndex = 1
        Me.txtPlotNotes.Text = ""
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.txtTreesPlot)
        Me.UltraTabPageControl6.Controls.Add(Me.lblTreesPlot)
        Me.UltraTabPageControl6.Controls.Add(Me.lblTreeDiameter)
        Me.UltraTabPageControl6.Controls.Add(Me.lblTreequantity)
        Me.UltraTabPageControl6.Controls.Add(Me.lblTreeTenYear)
        Me.UltraTabPageControl6.Controls.Add(Me.lblTreeLength)
        Me.UltraTabPageControl6.Controls.Add(Me.lblTreeClass)
        Me.UltraTabPageControl6.Controls.Add(Me.lblTreeDBH)
        Me.UltraTabPageControl6.Controls.Add(Me.lblTreeSpecie)
        Me.UltraTabPageControl6.Controls.Add(Me.pnlTrees)
        Me.UltraTabPageControl6.Controls.Add(Me.lblTreeHeight)
        Me.UltraTabPageControl6.Controls.Add(Me.btnTreePlot)
        Me.UltraTabPageControl6.Controls.Add(Me.btnTreePrevPlot)
        Me.UltraTabPageControl6.Controls.Add(Me.btnTreeNextPlot)
        Me.UltraTabPageControl6.Controls.Add(Me.btnTreeNewPlot)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(788, 526)
        '
        'txtTreesPlot
        '
        Me.txtTreesPlot.Location = New System.Drawing.Point(80, 8)
        Me.txtTreesPlot.Multiline = True
        Me.txtTreesPlot.Name = "txtTreesPlot"
        Me.txtTreesPlot.ReadOnly = True
        Me.txtTreesPlot.Size = New System.Drawing.Size(672, 32)
        Me.txtTreesPlot.TabIndex = 92
        Me.txtTreesPlot.TabStop = False
        Me.txtTreesPlot.Text = ""
        '
        'lblTreesPlot
        '
        Me.lblTreesPlot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTreesPlot.Location = New System.Drawing.Point(40, 8)
        Me.lblTreesPlot.Name = "lblTreesPlot"
        Me.lblTreesPlot.Size = New System.Drawing.Size(32, 16)
        Me.lblTreesPlot.TabIndex = 91
        Me.lblTreesPlot.Text = "Plot:"
        '
        'lblTreeDiameter
        '
        Me.lblTreeDiameter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTreeDiameter.Location = New System.Drawing.Point(296, 71)
        Me.lblTreeDiameter.Name = "lblTreeDiameter"
        Me.lblTreeDiameter.Size = New System.Drawing.Size(56, 16)
        Me.lblTreeDiameter.TabIndex = 90
        Me.lblTreeDiameter.Text = "Diameter"
        '
        'lblTreequantity
        '
        Me.lblTreequantity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTreequantity.Location = New System.Drawing.Point(504, 42)
        Me.lblTreequantity.Name = "lblTreequantity"
        Me.lblTreequantity.Size = New System.Drawing.Size(56, 41)
        Me.lblTreequantity.TabIndex = 89
        Me.lblTreequantity.Text = "Number of Trees/ Logs"
        '
        'lblTreeTenYear
        '
        Me.lblTreeTenYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTreeTenYear.Location = New System.Drawing.Point(576, 55)
        Me.lblTreeTenYear.Name = "lblTreeTenYear"
        Me.lblTreeTenYear.Size = New System.Drawing.Size(51, 28)
        Me.lblTreeTenYear.TabIndex = 88
        Me.lblTreeTenYear.Text = "10 Year Growth"
        '
        'lblTreeLength
        '
        Me.lblTreeLength.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTreeLength.Location = New System.Drawing.Point(360, 71)
        Me.lblTreeLength.Name = "lblTreeLength"
        Me.lblTreeLength.Size = New System.Drawing.Size(56, 16)
        Me.lblTreeLength.TabIndex = 86
        Me.lblTreeLength.Text = "Length"
        '
        'lblTreeClass
        '
        Me.lblTreeClass.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTreeClass.Location = New System.Drawing.Point(432, 63)
        Me.lblTreeClass.Name = "lblTreeClass"
        Me.lblTreeClass.Size = New System.Drawing.Size(48, 16)
        Me.lblTreeClass.TabIndex = 85
        Me.lblTreeClass.Text = "Class"
        '
        'lblTreeDBH
        '
        Me.lblTreeDBH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTreeDBH.Location = New System.Drawing.Point(304, 55)
        Me.lblTreeDBH.Name = "lblTreeDBH"
        Me.lblTreeDBH.Size = New System.Drawing.Size(40, 16)
        Me.lblTreeDBH.TabIndex = 84
        Me.lblTreeDBH.Text = "DBH/"
        '
        'lblTreeSpecie
        '
        Me.lblTreeSpecie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTreeSpecie.Location = New System.Drawing.Point(192, 63)
        Me.lblTreeSpecie.Name = "lblTreeSpecie"
        Me.lblTreeSpecie.Size = New System.Drawing.Size(48, 16)
        Me.lblTreeSpecie.TabIndex = 83
        Me.lblTreeSpecie.Text = "Species"
        '
        'pnlTrees
        '
        Me.pnlTrees.AutoScroll = True
        Me.pnlTrees.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlTrees.Location = New System.Drawing.Point(40, 87)
        Me.pnlTrees.Name = "pnlTrees"
        Me.pnlTrees.Size = New System.Drawing.Size(712, 392)
        Me.pnlTrees.TabIndex = 82
        '
        'lblTreeHeight
        '
        Me.lblTreeHeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTreeHeight.Location = New System.Drawing.Point(360, 55)
        Me.lblTreeHeight.Name = "lblTreeHeight"
        Me.lblTreeHeight.Size = New System.Drawing.Size(56, 16)
        Me.lblTreeHeight.TabIndex = 87
        Me.lblTreeHeight.Text = "Height/"
        '
        'btnTreePlot
        '
        Me.btnTreePlot.BackColor = System.Drawing.Color.LightGray
        Me.btnTreePlot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTreePlot.Location = New System.Drawing.Point(656, 48)
        Me.btnTreePlot.Name = "btnTreePlot"
        Me.btnTreePlot.Size = New System.Drawing.Size(96, 32)
        Me.btnTreePlot.TabIndex = 4
        Me.btnTreePlot.Text = "Previous"
        '
        'btnTreePrevPlot
        '
        Me.btnTreePrevPlot.BackColor = System.Drawing.Color.LightGray
        Me.btnTreePrevPlot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTreePrevPlot.Location = New System.Drawing.Point(8, 48)
        Me.btnTreePrevPlot.Name = "btnTreePrevPlot"
        Me.btnTreePrevPlot.Size = New System.Drawing.Size(40, 32)
        Me.btnTreePrevPlot.TabIndex = 1
        Me.btnTreePrevPlot.Text = "Prev Plot"
        '
        'btnTreeNextPlot
        '
        Me.btnTreeNextPlot.BackColor = System.Drawing.Color.LightGray
        Me.btnTreeNextPlot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTreeNextPlot.Location = New System.Drawing.Point(56, 48)
        Me.btnTreeNextPlot.Name = "btnTreeNextPlot"
        Me.btnTreeNextPlot.Size = New System.Drawing.Size(40, 32)
        Me.btnTreeNextPlot.TabIndex = 2
        Me.btnTreeNextPlot.Text = "Next Plot"
        '
        'btnTreeNewPlot
        '
        Me.btnTreeNewPlot.BackColor = System.Drawing.Color.LightGray
        Me.btnTreeNewPlot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTreeNewPlot.Location = New System.Drawing.Point(120, 48)
        Me.btnTreeNewPlot.Name = "btnTreeNewPlot"
        Me.btnTreeNewPlot.Size = New System.Drawing.Size(40, 32)
        Me.btnTreeNewPlot.TabIndex = 3
        Me.btnTreeNewPlot.Text = "New Plot"
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Controls.Add(Me.btnReports)
        Me.UltraTabPageControl7.Controls.Add(Me.lblReports)
        Me.UltraTabPageControl7.Controls.Add(Me.lblRptWaiting)
        Me.UltraTabPageControl7.Controls.Add(Me.cmbReports)
        Me.UltraTabPageControl7.Controls.Add(Me.vwrReports)
        Me.UltraTabPageControl7.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl7.Size = New System.Drawing.Size(788, 526)
        '
        'btnReports
        '
        Me.btnReports.BackColor = System.Drawing.Color.LightGray
        Me.btnReports.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReports.Location = New System.Drawing.Point(600, 16)
        Me.btnReports.Name = "btnReports"
        Me.btnReports.Size = New System.Drawing.Size(184, 24)
        Me.btnReports.TabIndex = 2
        Me.btnReports.Text = "Retrieve Report"
        '
        'lblReports
        '
        Me.lblReports.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReports.Location = New System.Drawing.Point(8, 24)
        Me.lblReports.Name = "lblReports"
        Me.lblReports.Size = New System.Drawing.Size(56, 16)
        Me.lblReports.TabIndex = 22
        Me.lblReports.Text = "Reports:"
        '
        'lblRptWaiting
        '
        Me.lblRptWaiting.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRptWaiting.Location = New System.Drawing.Point(178, 245)
        Me.lblRptWaiting.Name = "lblRptWaiting"
        Me.lblRptWaiting.Size = New System.Drawing.Size(376, 32)
        Me.lblRptWaiting.TabIndex = 19
        Me.lblRptWaiting.Text = "Please wait while generating report....."
        Me.lblRptWaiting.Visible = False
        '
        'cmbReports
        '
        Me.cmbReports.AllowDrop = True
        Me.cmbReports.Location = New System.Drawing.Point(72, 16)
        Me.cmbReports.Name = "cmbReports"
        Me.cmbReports.Size = New System.Drawing.Size(488, 21)
        Me.cmbReports.Sorted = True
        Me.cmbReports.TabIndex = 1
        '
        'vwrReports
        '
        Me.vwrReports.ActiveViewIndex = -1
        Me.vwrReports.BackColor = System.Drawing.SystemColors.Control
        Me.vwrReports.Location = New System.Drawing.Point(8, 56)
        Me.vwrReports.Name = "vwrReports"
        Me.vwrReports.ReportSource = Nothing
        Me.vwrReports.ShowCloseButton = False
        Me.vwrReports.ShowRefreshButton = False
        Me.vwrReports.Size = New System.Drawing.Size(776, 460)
        Me.vwrReports.TabIndex = 3
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.itmScreens, Me.itmSave, Me.itmCancel, Me.itmDelete, Me.itmReset, Me.MenuItem3, Me.itmExit})
        '
        'itmScreens
        '
        Me.itmScreens.Index = 0
        Me.itmScreens.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.itmScrnSurveyor, Me.itmScrnLandOwners, Me.itmScrnProperties, Me.itmScrnTreeStands, Me.itmScrnTreePlots, Me.itmScrnTrees, Me.itmScrnReports, Me.MenuItem1, Me.itmScrnPractices, Me.itmScrnPrisms, Me.itmScrnSlopes, Me.itmScrnSpecies, Me.itmScrnStates, Me.itmScrnTreeClasses, Me.MenuItem2, Me.itmScrnLicensing, Me.itmScrnUnitofMeasure, Me.itmScrnExportData, Me.itmScrnSynchronize})
        Me.itmScreens.Text = "&Screens"
        '
        'itmScrnSurveyor
        '
        Me.itmScrnSurveyor.Index = 0
        Me.itmScrnSurveyor.Text = "Surveyor"
        '
        'itmScrnLandOwners
        '
        Me.itmScrnLandOwners.Index = 1
        Me.itmScrnLandOwners.Text = "LandOwner"
        '
        'itmScrnProperties
        '
        Me.itmScrnProperties.Index = 2
        Me.itmScrnProperties.Text = "Property"
        '
        'itmScrnTreeStands
        '
        Me.itmScrnTreeStands.Index = 3
        Me.itmScrnTreeStands.Text = "Stands"
        '
        'itmScrnTreePlots
        '
        Me.itmScrnTreePlots.Index = 4
        Me.itmScrnTreePlots.Text = "Plots"
        '
        'itmScrnTrees
        '
        Me.itmScrnTrees.Index = 5
        Me.itmScrnTrees.Text = "Trees"
        '
        'itmScrnReports
        '
        Me.itmScrnReports.Index = 6
        Me.itmScrnReports.Text = "Reports"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 7
        Me.MenuItem1.Text = "-"
        '
        'itmScrnPractices
        '
        Me.itmScrnPractices.Index = 8
        Me.itmScrnPractices.Text = "Practices"
        '
        'itmScrnPrisms
        '
        Me.itmScrnPrisms.Index = 9
        Me.itmScrnPrisms.Text = "Prisms"
        '
        'itmScrnSlopes
        '
        Me.itmScrnSlopes.Index = 10
        Me.itmScrnSlopes.Text = "Slopes"
        '
        'itmScrnSpecies
        '
        Me.itmScrnSpecies.Index = 11
        Me.itmScrnSpecies.Text = "Species"
        '
        'itmScrnStates
        '
        Me.itmScrnStates.Index = 12
        Me.itmScrnStates.Text = "States"
        '
        'itmScrnTreeClasses
        '
        Me.itmScrnTreeClasses.Index = 13
        Me.itmScrnTreeClasses.Text = "Tree Classes"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 14
        Me.MenuItem2.Text = "-"
        '
        'itmScrnLicensing
        '
        Me.itmScrnLicensing.Index = 15
        Me.itmScrnLicensing.Text = "Licensing"
        '
        'itmScrnUnitofMeasure
        '
        Me.itmScrnUnitofMeasure.Index = 16
        Me.itmScrnUnitofMeasure.Text = "Unit of Measure"
        '
        'itmScrnExportData
        '
        Me.itmScrnExportData.Index = 17
        Me.itmScrnExportData.Text = "Export Data"
        '
        'itmScrnSynchronize
        '
        Me.itmScrnSynchronize.Index = 18
        Me.itmScrnSynchronize.Text = "Synchronize"
        '
        'itmSave
        '
        Me.itmSave.Index = 1
        Me.itmSave.Text = "&Save"
        '
        'itmCancel
        '
        Me.itmCancel.Index = 2
        Me.itmCancel.Text = "&New"
        '
        'itmDelete
        '
        Me.itmDelete.Index = 3
        Me.itmDelete.Text = "&Delete"
        '
        'itmReset
        '
        Me.itmReset.Index = 4
        Me.itmReset.Text = "&Reset"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 5
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.itmAbout, Me.itmEULA})
        Me.MenuItem3.Text = "Help"
        '
        'itmAbout
        '
        Me.itmAbout.Index = 0
        Me.itmAbout.Text = "About"
        '
        'itmEULA
        '
        Me.itmEULA.Index = 1
        Me.itmEULA.Text = "EULA"
        '
        'itmExit
        '
        Me.itmExit.Index = 6
        Me.itmExit.Text = "E&xit"
        '
        'tabMain
        '
        Appearance1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Appearance1.BorderColor3DBase = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Appearance1.FontData.Bold = Infragistics.Win.DefaultableBoolean.[True]
        Me.tabMain.ActiveTabAppearance = Appearance1
        Me.tabMain.Controls.Add(Me.UltraTabPageControl3)
        Me.tabMain.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabMain.Controls.Add(Me.UltraTabPageControl1)
        Me.tabMain.Controls.Add(Me.tabPage)
        Me.tabMain.Controls.Add(Me.UltraTabPageControl4)
        Me.tabMain.Controls.Add(Me.UltraTabPageControl5)
        Me.tabMain.Controls.Add(Me.UltraTabPageControl6)
        Me.tabMain.Controls.Add(Me.UltraTabPageControl7)
        Me.tabMain.Location = New System.Drawing.Point(0, 0)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabMain.Size = New System.Drawing.Size(792, 552)
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.tabMain.TabHeaderAreaAppearance = Appearance2
        Me.tabMain.TabIndex = 76
        Me.tabMain.TabPadding = New System.Drawing.Size(3, 1)
        Appearance3.BorderColor3DBase = System.Drawing.Color.Transparent
        UltraTab1.ActiveAppearance = Appearance3
        UltraTab1.Key = "Home"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Home"
        Appearance4.BorderColor3DBase = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        UltraTab2.ActiveAppearance = Appearance4
        UltraTab2.Key = "LandOwner"
        UltraTab2.TabPage = Me.tabPage
        UltraTab2.Text = "LandOwners"
        Appearance5.BorderColor3DBase = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        UltraTab3.ActiveAppearance = Appearance5
        UltraTab3.Key = "Property"
        UltraTab3.TabPage = Me.UltraTabPageControl3
        UltraTab3.Text = "Property"
        Appearance6.BorderColor3DBase = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        UltraTab4.ActiveAppearance = Appearance6
        UltraTab4.Key = "Stand"
        UltraTab4.TabPage = Me.UltraTabPageControl4
        UltraTab4.Text = "Stands"
        Appearance7.BorderColor3DBase = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        UltraTab5.ActiveAppearance = Appearance7
        UltraTab5.Key = "Plot"
        UltraTab5.TabPage = Me.UltraTabPageControl5
        UltraTab5.Text = "Plots"
        Appearance8.BorderColor3DBase = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        UltraTab6.ActiveAppearance = Appearance8
        UltraTab6.Key = "Tree"
        UltraTab6.TabPage = Me.UltraTabPageControl6
        UltraTab6.Text = "Trees"
        Appearance9.BorderColor3DBase = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        UltraTab7.ActiveAppearance = Appearance9
        UltraTab7.Key = "Report"
        UltraTab7.TabPage = Me.UltraTabPageControl7
        UltraTab7.Text = "Reports"
        Me.tabMain.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5, UltraTab6, UltraTab7})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(788, 526)
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(790, 551)
        Me.Controls.Add(Me.tabMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mnuMain
        Me.Name = "frmMain"
        Me.Text = "ForeSTats"
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.grpAdministration.ResumeLayout(False)
        Me.grpSurveying.ResumeLayout(False)
        Me.tabPage.ResumeLayout(False)
        CType(Me.grdLandOwners, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        CType(Me.grdProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.grdStands, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl5.ResumeLayout(False)
        CType(Me.grdPlots, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdTrees, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl6.ResumeLayout(False)
        Me.UltraTabPageControl7.ResumeLayout(False)
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
