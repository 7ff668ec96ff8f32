' Runs the main window's startup, menus and layout. On load it disables the data tabs, restores
' the saved window position and size from the license record, and uses the license and setup-table
' state to decide which navigation pictures and whether the LandOwner tab are available. The Save,
' Cancel and Reset menu handlers dispatch to per-tab routines by checking which tab is selected,
' while a family of Call...Form helpers shows or recreates the secondary forms. Resizing and
' moving write the window geometry back to the license record, but only after bInitialLoad is
' cleared at the end of InitialLoads. Activation reruns InitialLoads until licensing and both
' setup tables are satisfied.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

#Region " Initial Load "
    ''' <summary>
    ''' The data-level tabs stay disabled here, and InitialLoads only ever enables the LandOwner
    ''' tab. HomeReset runs after InitialLoads so the home screen reflects the visibility just
    ''' decided.
    ''' </summary>
    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = oIO.UnitOfMeasureTitle
        bChange = False
        tabMain.SupportThemes = False
        tabMain.Tabs("Property").Enabled = False
        tabMain.Tabs("Stand").Enabled = False
        tabMain.Tabs("Plot").Enabled = False
        tabMain.Tabs("Tree").Enabled = False
        tabMain.Tabs("Report").Enabled = False
        InitialLoads()
        HomeReset()
    End Sub
    ''' <summary>
    ''' Computes three flags from stored data (bLicensing, bUnitOfMeasureFile, bSurveyorFile) and
    ''' sets control visibility from them. On the first call only, it also restores window geometry
    ''' and may open the licensing or setup forms. It is rerun from frmMain_Activated, so the parts
    ''' not guarded by bInitialLoad run again on every such pass.
    ''' </summary>
    Private Sub InitialLoads()
        Dim oLicense As SortedList
        Dim iDaysLeft As Integer
        oLicense = oIO.LicenseInfo
        If CBool(oLicense.Item("ValidKey")) Then
            ' -1 is only a placeholder; the trial-days check below is skipped because bLicensing
            ' is already True.
            iDaysLeft = -1
            bLicensing = True
        Else
            bLicensing = False
            ' Trial period: days elapsed since install are subtracted from 60. Installed 45 days
            ' ago gives 15 left, so bLicensing becomes True below. Installed 61 days ago gives -1,
            ' and the program stays unlicensed. Day 60 itself gives 0, which still counts as
            ' licensed.
            iDaysLeft = DateDiff(DateInterval.Day, CDate(oLicense.Item("InstallDate")), Now())
            iDaysLeft = 60 - iDaysLeft
        End If
        If bInitialLoad Then
            Dim iTemp As Integer
            ' Location is stored as "top,left", the same order MainSizing and
            ' frmMain_LocationChanged write it. For "120,300" the comma is at position 4, so sTop
            ' is "120" and sLeft is "300". A missing comma or a non-numeric part puts the window
            ' at 0,0, and negative values are clamped to 0.
            iTemp = InStr(CStr(oLicense.Item("Location")), ",")
            Dim sLeft As String
            Dim [sTop] As String
            If iTemp = 0 Then
                Me.Top = 0
                Me.Left = 0
            Else
                [sTop] = Mid(CStr(oLicense.Item("Location")), 1, iTemp - 1)
                sLeft = Mid(CStr(oLicense.Item("Location")), iTemp + 1)
                If IsNumeric([sTop]) And IsNumeric(sLeft) Then
                    Dim iTop As Integer
                    Dim iLeft As Integer
                    iTop = CInt([sTop])
                    iLeft = CInt(sLeft)
                    If iTop >= 0 Then
                        Me.Top = iTop
                    Else
                        Me.Top = 0
                    End If
                    If iLeft >= 0 Then
                        Me.Left = iLeft
                    Else
                        Me.Left = 0
                    End If
                Else
                    Me.Top = 0
                    Me.Left = 0
                End If
            End If
            ' Resolution is stored as "width,height", so "1024,768" gives a 1024 by 768 window,
            ' and anything unparseable falls back to 800 by 600. Setting Width and Height raises
            ' Resize, but MainSizing then skips its save because bInitialLoad is still True at
            ' this point.
            iTemp = InStr(CStr(oLicense.Item("Resolution")), ",")
            Dim sWidth As String
            Dim sHeight As String
            If iTemp = 0 Then
                Me.Width = 800
                Me.Height = 600
            Else
                sWidth = Mid(CStr(oLicense.Item("Resolution")), 1, iTemp - 1)
                sHeight = Mid(CStr(oLicense.Item("Resolution")), iTemp + 1)
                If IsNumeric(sHeight) And IsNumeric(sWidth) Then
                    Me.Width = CInt(sWidth)
                    Me.Height = CInt(sHeight)
                Else
                    Me.Width = 800
                    Me.Height = 600
                End If
            End If
        End If
        Dim oUnitOfMeasureTable As DataTable
        oUnitOfMeasureTable = New DataTable
        ' Rows(0) must exist. An ID of 0 in that first row is treated as no unit of measure being
        ' set up yet; the comparison is late-bound under Option Strict Off.
        oUnitOfMeasureTable = oIO.UnitOfMeasureRead
        If oUnitOfMeasureTable.Rows(0).Item("ID") = 0 Then
            bUnitOfMeasureFile = False
        Else
            bUnitOfMeasureFile = True
        End If
        Dim oSurveyorTable As DataTable
        oSurveyorTable = New DataTable
        oSurveyorTable = oIO.SurveyorRead
        ' Same convention for the surveyor table: an ID of 0 in the first row means no surveyor
        ' record exists.
        If oSurveyorTable.Rows(0).Item("ID") = 0 Then
            bSurveyorFile = False
        Else
            bSurveyorFile = True
        End If

        ' The licensing form is opened only on the first load. Later passes from frmMain_Activated
        ' just re-evaluate the trial days, so a trial with days remaining is treated as licensed.
        If Not bLicensing Then
            If bInitialLoad Then
                CallLicensingForm()
            End If
            If iDaysLeft >= 0 Then
                bLicensing = True
            End If
        End If
        If bLicensing Then
            ' Full navigation, including the Screens menu and the LandOwner tab, is shown only
            ' when licensed and both setup tables exist.
            If bSurveyorFile And bUnitOfMeasureFile Then
                itmScreens.Visible = True
                tabMain.Tabs("LandOwner").Enabled = True
                pctLandOwners.Visible = True
                pctProperties.Visible = True
                pctDownArrow1.Visible = True
                pctDownArrow2.Visible = True
                pctReport.Visible = True
                pctRightArrow1.Visible = True
                pctStands.Visible = True
                pctRightArrow2.Visible = True
                pctPlots.Visible = True
                pctRightArrow3.Visible = True
                pctTrees.Visible = True
                pctPrisms.Visible = True
                pctSlopes.Visible = True
                pctStates.Visible = True
                pctSpecies.Visible = True
                pctTreeClasses.Visible = True
                pctUnitOfMeasure.Visible = True
                pctExportData.Visible = True
                pctSynchronize.Visible = True
                pctSurveyor.Visible = True
                pctPractices.Visible = True

            Else
                itmScreens.Visible = False
                tabMain.Tabs("LandOwner").Enabled = False
                pctLandOwners.Visible = False
                pctProperties.Visible = False
                pctDownArrow1.Visible = False
                pctDownArrow2.Visible = False
                pctReport.Visible = False
                pctRightArrow1.Visible = False
                pctStands.Visible = False
                pctRightArrow2.Visible = False
                pctPlots.Visible = False
                pctRightArrow3.Visible = False
                pctTrees.Visible = False
                pctPrisms.Visible = False
                pctSlopes.Visible = False
                pctStates.Visible = False
                pctSpecies.Visible = False
                pctTreeClasses.Visible = False
                pctExportData.Visible = False
                pctSynchronize.Visible = False
                pctPractices.Visible = False

                ' Licensed but setup incomplete: every data picture is hidden, and only the
                ' picture for each missing setup table is shown. On the first load the matching
                ' setup form is also opened; when both tables are empty, both forms are opened one
                ' after the other.
                If bUnitOfMeasureFile Then
                    pctUnitOfMeasure.Visible = False
                Else
                    pctUnitOfMeasure.Visible = True
                    If bInitialLoad Then
                        CallUnitOfMeasureForm()
                    End If
                End If
                If bSurveyorFile Then
                    pctSurveyor.Visible = False
                Else
                    pctSurveyor.Visible = True
                    If bInitialLoad Then
                        CallSurveyorForm()
                    End If
                End If
            End If
        Else
            ' Unlicensed: every navigation picture, the Screens menu and the LandOwner tab are
            ' hidden.
            itmScreens.Visible = False
            tabMain.Tabs("LandOwner").Enabled = False
            pctLandOwners.Visible = False
            pctProperties.Visible = False
            pctDownArrow1.Visible = False
            pctDownArrow2.Visible = False
            pctReport.Visible = False
            pctRightArrow1.Visible = False
            pctStands.Visible = False
            pctRightArrow2.Visible = False
            pctPlots.Visible = False
            pctRightArrow3.Visible = False
            pctTrees.Visible = False
            pctPrisms.Visible = False
            pctSlopes.Visible = False
            pctStates.Visible = False
            pctSpecies.Visible = False
            pctTreeClasses.Visible = False
            pctUnitOfMeasure.Visible = False
            pctExportData.Visible = False
            pctSynchronize.Visible = False
            pctSurveyor.Visible = False
            pctPractices.Visible = False
        End If
        ' Cleared last so the geometry restored above is not written back by the Resize and
        ' LocationChanged handlers during this first pass.
        bInitialLoad = False
    End Sub
#End Region

#Region " Forms "
    Private Sub itmAbout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles itmAbout.Click
        ' Shows the existing form instance. If Show raises an error, the handler creates a fresh
        ' instance and shows that instead; because of On Error GoTo 0, a second failure propagates
        ' to the caller. Every Call...Form helper below follows this same pattern, bringing an
        ' already-open form to the front.
        On Error GoTo ErrorHandler
        frmAbout.Show()
        frmAbout.TopMost = True
        frmAbout.BringToFront()
        Exit Sub
ErrorHandler:
        On Error GoTo 0
        frmAbout = New frmAbout
        frmAbout.Show()
        frmAbout.TopMost = True
    End Sub
    Private Sub itmEULA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles itmEULA.Click
        On Error GoTo ErrorHandler
        frmEULA.Show()
        frmEULA.TopMost = True
        frmEULA.BringToFront()
        Exit Sub
ErrorHandler:
        On Error GoTo 0
        frmEULA = New frmEULA
        frmEULA.Show()
        frmEULA.TopMost = True
    End Sub
    ''' <summary>
    ''' Opens the same surveyor form that InitialLoads opens when no surveyor record exists.
    ''' </summary>
    Private Sub itmSurveyor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        CallSurveyorForm()
    End Sub
    Private Sub CallSurveyorForm()
        On Error GoTo ErrorHandler
        frmSurveyor.Show()
        frmSurveyor.TopMost = True
        frmSurveyor.BringToFront()
        Exit Sub
ErrorHandler:
        On Error GoTo 0
        frmSurveyor = New frmSurveyor
        frmSurveyor.Show()
        frmSurveyor.TopMost = True
    End Sub
    Private Sub CallLicensingForm()
        On Error GoTo ErrorHandler
        frmLicensing.Show()
        frmLicensing.TopMost = True
        frmLicensing.BringToFront()
        Exit Sub
ErrorHandler:
        On Error GoTo 0
        frmLicensing = New frmLicensing
        frmLicensing.Show()
        frmLicensing.TopMost = True
    End Sub
    Private Sub CallLandOwnersForm(ByVal dtCreated As Date)
        tabMain.Tabs("LandOwner").Selected = True
    End Sub

    ''' <summary>
    ''' Shared by the Exit menu and the FormClosing handler. With unsaved changes, answering Yes
    ''' returns without closing anything. Otherwise the database connection is closed, and End
    ''' terminates the whole process at once, so no code after the call runs.
    ''' </summary>
    Private Sub ExitRtn()
        If bChange Then
            Dim sQuestion As String
            Dim iAnswer As Integer
            sQuestion = "Changes have been made.  Would you like to cancel the exit?"
            iAnswer = MsgBox(sQuestion, MsgBoxStyle.YesNo, "Change Notification")
            If iAnswer = MsgBoxResult.Yes Then Exit Sub
        End If
        oIO.CloseConnection()
        End
    End Sub

    Private Sub itmExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles itmExit.Click
        Call ExitRtn()
    End Sub

    Private Sub CallStatesForm()
        On Error GoTo ErrorHandler
        frmStates.Show()
        frmStates.TopMost = True
        frmStates.BringToFront()
        Exit Sub
ErrorHandler:
        On Error GoTo 0
        frmStates = New frmStates
        frmStates.Show()
        frmStates.TopMost = True
    End Sub
    Private Sub CallSpeciesForm()
        On Error GoTo ErrorHandler
        frmSpecies.Show()
        frmSpecies.TopMost = True
        frmSpecies.BringToFront()
        Exit Sub
ErrorHandler:
        On Error GoTo 0
        frmSpecies = New frmSpecies
        frmSpecies.Show()
        frmSpecies.TopMost = True
    End Sub
    Private Sub CallUnitOfMeasureForm()
        On Error GoTo ErrorHandler
        frmUnitOfMeasure.Show()
        frmUnitOfMeasure.TopMost = True
        frmUnitOfMeasure.BringToFront()
        Exit Sub
ErrorHandler:
        On Error GoTo 0
        frmUnitOfMeasure = New frmUnitOfMeasure
        frmUnitOfMeasure.Show()
        frmUnitOfMeasure.TopMost = True
    End Sub
    Private Sub CallTreeClassesForm()
        On Error GoTo ErrorHandler
        frmTreeClasses.Show()
        frmTreeClasses.TopMost = True
        frmTreeClasses.BringToFront()
        Exit Sub
ErrorHandler:
        On Error GoTo 0
        frmTreeClasses = New frmTreeClasses
        frmTreeClasses.Show()
        frmTreeClasses.TopMost = True
    End Sub

    Private Sub CallPrismsForm()
        On Error GoTo ErrorHandler
        frmPrisms.Show()
        frmPrisms.TopMost = True
        frmPrisms.BringToFront()
        Exit Sub
ErrorHandler:
        On Error GoTo 0
        frmPrisms = New frmPrisms
        frmPrisms.Show()
        frmPrisms.TopMost = True
    End Sub

#End Region

    Private Sub itmReset_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles itmReset.Click
        ' Each tab is tested on its own. The Tree tab resets through TreesReset rather than
        ' through a Selected... routine like the others.
        If tabMain.Tabs("LandOwner").Selected Then SelectedLandOwner()
        If tabMain.Tabs("Property").Selected Then SelectedProperty()
        If tabMain.Tabs("Stand").Selected Then SelectedStand()
        If tabMain.Tabs("Plot").Selected Then SelectedPlot()
        If tabMain.Tabs("Tree").Selected Then TreesReset()
    End Sub

    ''' <summary>
    ''' For each selected tab with unsaved changes, the user may save first. A failed save shows the
    ''' error and aborts the cancel, leaving the edit in place, while answering No discards the
    ''' changes. The tab's selection date is then reset and its Initial routine reloads the tab.
    ''' </summary>
    Private Sub itmCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles itmCancel.Click
        If tabMain.Tabs("LandOwner").Selected Then
            If bChange Then
                Dim iAnswer As Integer
                Dim sQuestion As String
                sQuestion = "Changes have been made.  Do you wish to save them before continuing?"
                iAnswer = MsgBox(sQuestion, MsgBoxStyle.YesNo, "Change Notification")
                If iAnswer = MsgBoxResult.Yes Then
                    Dim sMessage As String
                    sMessage = LandOwnerSaveRtn()
                    ' LandOwnerSaveRtn signals success by returning a date string, whereas the
                    ' other save routines return an empty message on success. Anything that does
                    ' not parse as a date is shown as the error.
                    If Not IsDate(sMessage) Then
                        iAnswer = MsgBox(sMessage, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Change Notification")
                        Exit Sub
                    End If
                End If
            End If
            ' #1/1/1900# is the value every selection date is reset to on cancel, before the tab
            ' is reinitialised.
            dtLOSelect = #1/1/1900#
            LandOwnerInitial()
        End If
        If tabMain.Tabs("Property").Selected Then
            If bChange Then
                Dim iAnswer As Integer
                Dim sQuestion As String
                sQuestion = "Changes have been made.  Do you wish to save them before continuing?"
                iAnswer = MsgBox(sQuestion, MsgBoxStyle.YesNo, "Change Notification")
                If iAnswer = MsgBoxResult.Yes Then
                    Dim sMessage As String
                    sMessage = PropertySaveRtn()
                    If Len(Trim(sMessage)) > 0 Then
                        iAnswer = MsgBox(sMessage, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Change Notification")
                        Exit Sub
                    End If
                End If
            End If
            dtPropSelect = #1/1/1900#
            PropertyInitial()
        End If
        If tabMain.Tabs("Stand").Selected Then
            If bChange Then
                Dim iAnswer As Integer
                Dim sQuestion As String
                sQuestion = "Changes have been made.  Do you wish to save them before continuing?"
                iAnswer = MsgBox(sQuestion, MsgBoxStyle.YesNo, "Change Notification")
                If iAnswer = MsgBoxResult.Yes Then
                    Dim sMessage As String
                    sMessage = StandSaveRtn()
                    If Len(Trim(sMessage)) > 0 Then
                        iAnswer = MsgBox(sMessage, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Change Notification")
                        Exit Sub
                    End If
                End If
            End If
            dtStandSelect = #1/1/1900#
            StandInitial()
        End If

        If tabMain.Tabs("Plot").Selected Then
            If bChange Then
                Dim iAnswer As Integer
                Dim sQuestion As String
                sQuestion = "Changes have been made.  Do you wish to save them before continuing?"
                iAnswer = MsgBox(sQuestion, MsgBoxStyle.YesNo, "Change Notification")
                If iAnswer = MsgBoxResult.Yes Then
                    Dim sMessage As String
                    sMessage = PlotSaveRtn()
                    If Len(Trim(sMessage)) > 0 Then
                        iAnswer = MsgBox(sMessage, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Change Notification")
                        Exit Sub
                    End If
                End If
            End If
            dtPlotSelect = #1/1/1900#
            PlotInitial()
        End If
    End Sub

    ''' <summary>
    ''' Saves whichever tab is selected and refreshes it on success. Failures are shown in a
    ''' critical message box and leave the screen as it was.
    ''' </summary>
    Private Sub itmSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles itmSave.Click
        Dim sMessage As String
        If tabMain.Tabs("LandOwner").Selected Then
            sMessage = LandOwnerSaveRtn()
            If IsDate(sMessage) Then
                ' The date returned by a successful land owner save becomes dtLOSelect before
                ' LandOwnersReset reloads the list.
                dtLOSelect = CDate(sMessage)
                LandOwnersReset()
            Else
                MsgBox(sMessage, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Change Notification")
            End If
        End If
        If tabMain.Tabs("Property").Selected Then
            sMessage = PropertySaveRtn()
            If Len(sMessage) = 0 Then
                ' The list is refreshed before the single-record view, and the Stand and Plot
                ' branches use the same order.
                PropertiesReset()
                PropertyReset()
            Else
                MsgBox(sMessage, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Change Notification")
            End If
        End If
        If tabMain.Tabs("Stand").Selected Then
            sMessage = StandSaveRtn()
            If Len(sMessage) = 0 Then
                StandsReset()
                StandReset()
            Else
                MsgBox(sMessage, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Change Notification")
            End If
        End If

        If tabMain.Tabs("Plot").Selected Then
            sMessage = PlotSaveRtn()
            If Len(sMessage) = 0 Then
                PlotsReset()
                PlotReset()
            Else
                MsgBox(sMessage, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Change Notification")
            End If
        End If
        If tabMain.Tabs("Tree").Selected Then
            ' TreesSaveRtn returns a Boolean rather than a message, so only a generic error text
            ' can be shown.
            If TreesSaveRtn() Then
                TreesReset()
            Else
                MsgBox("Error during saving of the trees", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Change Notification")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs whenever the window is activated, such as when focus returns from a licensing or setup
    ''' form. Any error jumps to ErrorHandler, which simply falls through to End Sub, so the error
    ''' is ignored. InitialLoads is rerun only while licensing or either setup table is still
    ''' missing, so navigation appears on the next activation after setup is completed.
    ''' </summary>
    Private Sub frmMain_Activated(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        On Error GoTo ErrorHandler
100:    Me.Text = oIO.UnitOfMeasureTitle
110:    If Not bLicensing Or Not bSurveyorFile Or Not bUnitOfMeasureFile Then
            InitialLoads()
        End If
ErrorHandler:
999:
    End Sub
    Private Sub CallSlopesForm()
        On Error GoTo ErrorHandler
        frmSlopes.Show()
        frmSlopes.TopMost = True
        frmSlopes.BringToFront()
        Exit Sub
ErrorHandler:
        On Error GoTo 0
        frmSlopes = New frmSlopes
        frmSlopes.Show()
        frmSlopes.TopMost = True
    End Sub
    Private Sub CallPracticesForm()
        On Error GoTo ErrorHandler
        frmPractices.Show()
        frmPractices.TopMost = True
        frmPractices.BringToFront()
        Exit Sub
ErrorHandler:
        On Error GoTo 0
        frmPractices = New frmPractices
        frmPractices.Show()
        frmPractices.TopMost = True
    End Sub

	Private Sub frmMain_Closing(ByVal eventSender As Object, ByVal eventArgs As FormClosingEventArgs) Handles Me.FormClosing
		Call ExitRtn()
		' ExitRtn returns only when the user cancels the exit, so the window stays open.
		eventArgs.Cancel = True
	End Sub
	Private Sub CallSynchronizeForm()
		On Error GoTo ErrorHandler
		frmSynchronize.Show()
		frmSynchronize.TopMost = True
		frmSynchronize.BringToFront()
		Exit Sub
ErrorHandler:
		On Error GoTo 0
		frmSynchronize = New frmSynchronize
		frmSynchronize.Show()
		frmSynchronize.TopMost = True
	End Sub


    ''' <summary>
    ''' Every resize, including sizes set in code during startup, goes through MainSizing.
    ''' </summary>
    Private Sub frmMain_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        Call MainSizing(Me.Width, Me.Height)
    End Sub

    ''' <summary>
    ''' Enforces an 800 by 600 minimum on the form, then sizes each control as the form size minus a
    ''' fixed margin. Each control's floor equals its size at 800 by 600, so after the clamp the
    ''' floors never change the result. At 1024 by 768: tabMain is 1016 by 720, tabPage 1012 by 694,
    ''' grdLandOwners 976 by 456, and vwrReports 1000 by 628.
    ''' </summary>
    Private Sub MainSizing(ByVal iWidth As Integer, ByVal iHeight As Integer)
        If iWidth < 800 Then
            iWidth = 800
            ' Writing Me.Width or Me.Height raises Resize again, re-entering MainSizing with the
            ' clamped size, while this call continues with the clamped local values.
            Me.Width = 800
        End If
        If iHeight < 600 Then
            iHeight = 600
            Me.Height = 600
        End If
        Dim iMainWidth As Integer
        iMainWidth = iWidth
        Dim iMainHeight As Integer
        iMainHeight = iHeight
        iWidth = iMainWidth - 8
        iHeight = iMainHeight - 48
        If iWidth < 792 Then iWidth = 792
        If iHeight < 552 Then iHeight = 552
        tabMain.Width = iWidth
        tabMain.Height = iHeight
        iWidth = iMainWidth - 12
        iHeight = iMainHeight - 74
        If iWidth < 788 Then iWidth = 788
        If iHeight < 526 Then iHeight = 526
        tabPage.Width = iWidth
        tabPage.Height = iHeight
        iWidth = iMainWidth - 48
        iHeight = iMainHeight - 312
        If iWidth < 752 Then iWidth = 752
        If iHeight < 288 Then iHeight = 288
        grdLandOwners.Width = iWidth
        grdLandOwners.Height = iHeight

        iWidth = iMainWidth - 48
        iHeight = iMainHeight - 272
        If iWidth < 752 Then iWidth = 752
        If iHeight < 328 Then iHeight = 328
        grdProperties.Width = iWidth
        grdProperties.Height = iHeight

        iWidth = iMainWidth - 56
        iHeight = iMainHeight - 320
        If iWidth < 744 Then iWidth = 744
        If iHeight < 280 Then iHeight = 280
        grdStands.Width = iWidth
        grdStands.Height = iHeight

        iWidth = iMainWidth - 24
        iHeight = iMainHeight - 140
        If iWidth < 776 Then iWidth = 776
        If iHeight < 460 Then iHeight = 460
        vwrReports.Width = iWidth
        vwrReports.Height = iHeight

        iWidth = iMainWidth - 40
        iHeight = iMainHeight - 368
        If iWidth < 760 Then iWidth = 760
        If iHeight < 232 Then iHeight = 232
        grdPlots.Width = iWidth
        grdPlots.Height = iHeight

        iWidth = iMainWidth - 88
        iHeight = iMainHeight - 208
        If iWidth < 712 Then iWidth = 712
        If iHeight < 392 Then iHeight = 392
        pnlTrees.Width = iWidth
        pnlTrees.Height = iHeight

        ' Only the selected tab's grid layout is recomputed. On the Plot tab, grdTrees is
        ' regridded only while it is visible.
        If tabMain.Tabs("LandOwner").Selected Then LandOwnersSetGrid()
        If tabMain.Tabs("Property").Selected Then PropertiesSetGrid()
        If tabMain.Tabs("Stand").Selected Then StandsSetGrid()
        If tabMain.Tabs("Plot").Selected Then
            PlotsSetGrid()
            If grdTrees.Visible Then PlotTreesSetGrid()
        End If

        ' Geometry is persisted only after startup. Str adds a leading space to non-negative
        ' numbers, hence Trim. A 1024 by 768 window at top 120, left 300 is stored as "1024,768"
        ' and "120,300", the formats InitialLoads parses.
        If Not bInitialLoad Then
            Dim oLicenseTable As DataTable
            Dim oLicenseRow As DataRow
            Dim sResolution As String
            Dim sOpenLocation As String
            sResolution = Trim(Str(iMainWidth)) & "," & Trim(Str(iMainHeight))
            sOpenLocation = Trim(Str(Me.Top)) & "," & Trim(Str(Me.Left))
            oLicenseTable = New DataTable
            oLicenseTable = oIO.LicenseRead
            oLicenseRow = oLicenseTable.Rows(0)
            oLicenseRow.BeginEdit()
            oLicenseRow.Item("Resolution") = sResolution
            oLicenseRow.Item("Location") = sOpenLocation
            ' The row is marked unchanged before it is passed to oIO.LicenseSave, which receives
            ' it carrying the new Resolution and Location values.
            oLicenseRow.AcceptChanges()
            oIO.LicenseSave(oLicenseRow)
        End If
    End Sub

    ''' <summary>
    ''' Saves only the location, in the same "top,left" form MainSizing uses, and only once startup
    ''' has cleared bInitialLoad.
    ''' </summary>
    Private Sub frmMain_LocationChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Me.LocationChanged
        If Not bInitialLoad Then
            Dim oLicenseTable As DataTable
            Dim oLicenseRow As DataRow
            Dim sOpenLocation As String
            sOpenLocation = Trim(Str(Me.Top)) & "," & Trim(Str(Me.Left))
            oLicenseTable = New DataTable
            oLicenseTable = oIO.LicenseRead
            oLicenseRow = oLicenseTable.Rows(0)
            oLicenseRow.BeginEdit()
            oLicenseRow.Item("Location") = sOpenLocation
            oLicenseRow.AcceptChanges()
            oIO.LicenseSave(oLicenseRow)
        End If
    End Sub

    Private Sub CallCopyingForm()
        On Error GoTo ErrorHandler
        frmCopying.Show()
        frmCopying.TopMost = True
        frmCopying.BringToFront()
        Exit Sub
ErrorHandler:
        On Error GoTo 0
        frmCopying = New frmCopying
        frmCopying.Show()
        frmCopying.TopMost = True
    End Sub
    ''' <summary>
    ''' Wired to the pctLicensing picture, so the licensing form can be opened at any time, not only
    ''' on the first unlicensed load.
    ''' </summary>
    Private Sub itmLicensing_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pctLicensing.Click
        CallLicensingForm()
    End Sub
End Class
