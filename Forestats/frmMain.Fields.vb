Option Strict Off
Option Explicit On

Imports System.Math

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ' Declaration of the MainIO class
    Private oIO As New MainIO

    ' These member variables are used to track previous timestamps
    Private dtLOSelectPrev As Date = #1/1/1900#
    ''' <summary>
    ''' All five selection timestamps start from the same date, so change them together.
    ''' </summary>
    Private dtPropSelectPrev As Date = #1/1/1900#
    Private dtStandSelectPrev As Date = #1/1/1900#
    Private dtPlotSelectPrev As Date = #1/1/1900#
    Private dtTreeSelectPrev As Date = #1/1/1900#

    ' These will be used to create the different forms (i.e. these are instantiating the 
    '   class members)
    Private frmAbout As New frmAbout
    ''' <summary>
    ''' Field initializers run when frmMain is constructed, so each dialog object exists once per
    ''' frmMain instance, before any menu item is used.
    ''' </summary>
    Private frmSurveyor As New frmSurveyor
    Private frmStates As New frmStates
    Private frmSpecies As New frmSpecies
    Private frmUnitOfMeasure As New frmUnitOfMeasure
    Private frmTreeClasses As New frmTreeClasses
    Private frmPrisms As New frmPrisms
    Private frmSlopes As New frmSlopes
    Private frmSynchronize As New frmSynchronize
    Private frmCopying As New frmCopying
    Private frmLicensing As New frmLicensing
    Private frmEULA As New frmEULA
    Private frmTreeClassSplit As New frmTreeClassSplit
    Private frmPractices As New frmPractices

    ' Declaration of the DataTables.  These hold the data in memory instead of
    ' calling the database all of the time.
    Private dtLandOwners As New DataTable
    ''' <summary>
    ''' These tables start empty with no columns or rows.
    ''' </summary>
    Private dtProperties As New DataTable
    Private dtStands As New DataTable
    Private dtPlots As New DataTable
    Private dtTrees As New DataTable

    Private iRow As Integer = 0

    ' These values will be used to lay out the rows on the screen by hand.
    Private iYLoc As Integer = 8
    ''' <summary>
    ''' iYLoc is the starting top position and iYInc is the step between rows. If each row adds
    ''' iYInc, the third row sits at 8 + 2 × 32 = 72.
    ''' </summary>
    Private iTabIndex As Integer = 1
    Private iYInc As Integer = 32
    Private iIndexStandingTree As Integer = 0
    Private iIndexSpecies As Integer = 0
    Private iIndexClass As Integer = 0
    ''' <summary>
    ''' Odd and even rows take these two colours so neighbouring rows stand apart.
    ''' </summary>
    Private colOdd As Color = Color.White
    Private colEven As Color = Color.LightGray

    ''' <summary>
    ''' WithEvents lets these controls be named in Handles clauses. Removing it detaches any handler
    ''' that uses one.
    ''' </summary>
    Private WithEvents btnInsert As New System.Windows.Forms.Button
    Private WithEvents cmbSpecies As New System.Windows.Forms.ComboBox
    Private WithEvents txtTreeDBH As New System.Windows.Forms.TextBox
    Private WithEvents txtTreeLength As New System.Windows.Forms.TextBox
    Private WithEvents cmbClass As New System.Windows.Forms.ComboBox
    Private WithEvents txtTreeQuantity As New System.Windows.Forms.TextBox
    Private WithEvents txtTreeTenYear As New System.Windows.Forms.TextBox
    Private WithEvents btnRemove As New System.Windows.Forms.Button
    ''' <summary>
    ''' This one is declared without WithEvents, so it cannot be the target of a Handles clause.
    ''' </summary>
    Private txtTreeClassSplit As New System.Windows.Forms.TextBox

    ' Various control variables used to run certain parts of the module
    Private bInitialLoad As Boolean = True
    ''' <summary>
    ''' Only bInitialLoad starts True, and these four start False.
    ''' </summary>
    Private bSurveyorFile As Boolean = False
    Private bUnitOfMeasureFile As Boolean = False
    Private bLicensing As Boolean = False
    Private bTreePopulate As Boolean = False

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' InitializeComponent creates the designer controls, so any code that touches them must come
    ''' after this call.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only on an explicit Dispose, not during finalization.
        ' components stays Nothing when the designer added none, so the check avoids a null call.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form must always be disposed, whatever the value of disposing.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

#End Region


End Class
