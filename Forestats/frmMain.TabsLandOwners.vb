' Handles the main form's navigation and its landowner screen. Menu items and picture buttons
' either open secondary forms or select a tab of tabMain, and a tab is selected only while it is
' enabled. The tabs form a chain from landowner to property, stand, plot and tree, and one
' variable per level (dtLOSelect, dtPropSelect, dtStandSelect, dtPlotSelect) holds the Created
' date of the chosen record, with 1/1/1900 meaning none. Selecting a tab copies the parent's
' display text into its header and calls that level's reset; the child tabs are enabled only once
' a saved landowner is loaded. The shared bChange flag marks edits: the state combo sets it, each
' reset clears it, and tabMain_ActiveTabChanging asks before leaving while it is set.
Imports System.Math
Imports System.Security.Cryptography
Imports System.Diagnostics.FileVersionInfo
Imports System.Reflection.Assembly
Imports System.Management
Imports Microsoft.Win32


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Menus Banner Toolbar"
    ''' <summary>
    ''' Every tab shortcut here, whether a menu item or a picture button, selects its tab only while
    ''' that tab is enabled; a disabled tab means its parent record has not been chosen, so the
    ''' click does nothing.
    ''' </summary>
    Private Sub itmScrnProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmScrnProperties.Click
        If tabMain.Tabs.Item("Property").Enabled Then
            tabMain.Tabs.Item("Property").Selected = True
        End If
    End Sub
    Private Sub itmScrnTrees_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmScrnTrees.Click
        If tabMain.Tabs.Item("Tree").Enabled Then
            tabMain.Tabs.Item("Tree").Selected = True
        End If
    End Sub
    ''' <summary>
    ''' Deletes the record of whichever of the four edit tabs is selected, testing each tab in turn;
    ''' on the Home, Tree or Report tab nothing is deleted.
    ''' </summary>
    Private Sub itmDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmDelete.Click
        If tabMain.Tabs.Item("LandOwner").Selected = True Then LandOwnerDelete()
        If tabMain.Tabs.Item("Property").Selected = True Then PropertyDelete()
        If tabMain.Tabs.Item("Stand").Selected = True Then StandDelete()
        If tabMain.Tabs.Item("Plot").Selected = True Then PlotDelete()
    End Sub

    Private Sub itmScrnTreeStands_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmScrnTreeStands.Click
        If tabMain.Tabs.Item("Stand").Enabled Then
            tabMain.Tabs.Item("Stand").Selected = True
        End If
    End Sub
    Private Sub itmScrnTreePlots_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmScrnTreePlots.Click
        If tabMain.Tabs.Item("Plot").Enabled Then
            tabMain.Tabs.Item("Plot").Selected = True
        End If
    End Sub
    Private Sub itmScrnExportData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmScrnExportData.Click
        Call CallCopyingForm()
    End Sub
    Private Sub itmScrnUnitofMeasure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmScrnUnitofMeasure.Click
        Call CallUnitOfMeasureForm()
    End Sub
    Private Sub itmScrnLicensing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmScrnLicensing.Click
        CallLicensingForm()
    End Sub
    Private Sub itmScrnTreeClasses_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmScrnTreeClasses.Click
        CallTreeClassesForm()
    End Sub
    Private Sub itmScrnStates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmScrnStates.Click
        CallStatesForm()
    End Sub
    Private Sub itmScrnSpecies_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmScrnSpecies.Click
        Call CallSpeciesForm()
    End Sub
    Private Sub itmScrnSlopes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmScrnSlopes.Click
        Call CallSlopesForm()
    End Sub
    Private Sub itmScrnPractices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmScrnPractices.Click
        Call CallPracticesForm()
    End Sub
    Private Sub itmScrnPrisms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmScrnPrisms.Click
        Call CallPrismsForm()
    End Sub
    Private Sub itmScrnSurveyor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmScrnSurveyor.Click
        Call CallSurveyorForm()
    End Sub
    Private Sub itmScrnLandOwners_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmScrnLandOwners.Click
        If tabMain.Tabs.Item("LandOwner").Enabled Then
            tabMain.Tabs.Item("LandOwner").Selected = True
        End If
    End Sub
    ''' <summary>
    ''' Type-ahead for a combo box. The caret position counts the characters typed, and the first
    ''' item whose leading characters equal them, ignoring case, replaces the text; the caret stays
    ''' put, so the rest of the item follows it. When no item matches, the character just before the
    ''' caret is removed. For example, with items Oak and Pine, text Pz and caret 2 find no match,
    ''' so the text becomes Mid("Pz",1,1) + Mid("Pz",3) = P and the caret moves to 1.
    ''' </summary>
    Private Sub cmbTextChanged(ByVal sender As Object)
        Dim bMatch As Boolean
        Dim oCombo As ComboBox
        Dim sText As String
        Dim iCount As Integer
        Dim iPosn As Integer

        oCombo = CType(sender, ComboBox)
        sText = oCombo.Text
        iPosn = oCombo.SelectionStart
        ' A caret at 0 gives an empty prefix, which would match any item, so the text is left as
        ' it is.
        If iPosn = 0 Then
        Else
            bMatch = False
            For iCount = 0 To oCombo.Items.Count - 1
                ' Mid returns a short item whole, so an item shorter than the prefix cannot equal
                ' it; Ash never matches the typed Ashe.
                If UCase(Mid(oCombo.Items.Item(iCount), 1, iPosn)) = UCase(Mid(sText, 1, iPosn)) Then
                    oCombo.Text = oCombo.Items.Item(iCount)
                    ' The caret is put back after Text is replaced, so the typed prefix stays
                    ' before it and the item's remaining characters follow it.
                    oCombo.SelectionStart = iPosn
                    bMatch = True
                    Exit For
                End If
            Next
            If bMatch = False Then
                oCombo.Text = Mid(sText, 1, iPosn - 1) + Mid(sText, iPosn + 1)
                oCombo.SelectionStart = iPosn - 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the same prefix search as cmbTextChanged, but text that matches no item is kept
    ''' unchanged, so values outside the list can be entered.
    ''' </summary>
    Private Sub cmbTextChangedSimple(ByVal sender As Object)
        Dim bMatch As Boolean
        Dim oCombo As ComboBox
        Dim sText As String
        Dim iCount As Integer
        Dim iPosn As Integer

        oCombo = CType(sender, ComboBox)
        sText = oCombo.Text
        iPosn = oCombo.SelectionStart
        If iPosn = 0 Then
        Else
            bMatch = False
            For iCount = 0 To oCombo.Items.Count - 1
                If UCase(Mid(oCombo.Items.Item(iCount), 1, iPosn)) = UCase(Mid(sText, 1, iPosn)) Then
                    oCombo.Text = oCombo.Items.Item(iCount)
                    oCombo.SelectionStart = iPosn
                    bMatch = True
                    Exit For
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' KeyPress handler shared by combo boxes. Backspace (Keys.Back equals character code 8) with
    ''' the caret at 0 or 1 would leave at most an empty prefix, so the first item is selected
    ''' instead. On the Tree tab, Enter (code 13) passes the combo's position within
    ''' pnlTrees.Controls to ProcessEnter.
    ''' </summary>
    Private Sub cmbKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim oCombo As ComboBox
        Dim iPosn As Integer

        If Asc(e.KeyChar) = Keys.Back Then
            oCombo = CType(sender, ComboBox)
            iPosn = oCombo.SelectionStart
            If iPosn <= 1 Then
                oCombo.SelectedIndex = 0
            End If
        End If
        If tabMain.Tabs.Item("Tree").Selected And Asc(e.KeyChar) = Keys.Enter Then
            oCombo = CType(sender, ComboBox)
            Call ProcessEnter(pnlTrees.Controls.IndexOf(oCombo))
        End If
    End Sub
    ' Mono's DataGrid keeps its selected rows across a new DataSource, to fail on a later click: they are unselected first.
    Private Sub GridDataSource(ByVal grd As DataGrid, ByVal dtSource As DataTable)
        ' The old source's rows are counted through its binding manager, so this has to run before
        ' DataSource is replaced. Rebinding the same table skips the loop and keeps the current
        ' selection.
        If grd.DataSource IsNot Nothing AndAlso grd.DataSource IsNot dtSource Then
            For iRow As Integer = 0 To grd.BindingContext(grd.DataSource).Count - 1
                grd.UnSelect(iRow)
            Next
        End If
        grd.DataSource = dtSource
    End Sub
    Private Sub itmScrnSynchronize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmScrnSynchronize.Click
        Call CallSynchronizeForm()
    End Sub
#End Region

#Region "Picture Buttons PctButtons"
    Private Sub pctSynchronize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctSynchronize.Click
        Call CallSynchronizeForm()
    End Sub
    ''' <summary>
    ''' Puts the menus back into Home mode: the screens menu is shown and the record commands are
    ''' hidden. bChange is cleared, so leaving Home does not prompt about edits. Any error is shown
    ''' in a message box rather than raised.
    ''' </summary>
    Private Sub HomeReset()
        On Error GoTo perror

        itmScreens.Visible = True
        itmSave.Visible = False
        itmCancel.Visible = False
        itmReset.Visible = False
        itmDelete.Visible = False

        bChange = False

        Exit Sub
perror:
        MsgBox("Error: " + Err().Description)
    End Sub
    Private Sub pctSurveyor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctSurveyor.Click
        Call CallSurveyorForm()
    End Sub
    Private Sub pctLandOwners_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctLandOwners.Click
        If tabMain.Tabs.Item("LandOwner").Enabled Then
            tabMain.Tabs.Item("LandOwner").Selected = True
        End If
    End Sub
    Private Sub pctProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctProperties.Click
        If tabMain.Tabs.Item("Property").Enabled Then
            tabMain.Tabs.Item("Property").Selected = True
        End If
    End Sub
    Private Sub pctLicensing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctLicensing.Click
        Call CallLicensingForm()
    End Sub
    Private Sub pctPractices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctPractices.Click
        Call CallPracticesForm()
    End Sub
    Private Sub pctPrisms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctPrisms.Click
        Call CallPrismsForm()
    End Sub
    Private Sub pctSlopes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctSlopes.Click
        Call CallSlopesForm()
    End Sub
    Private Sub pctSpecies_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctSpecies.Click
        Call CallSpeciesForm()
    End Sub
    Private Sub pctStates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctStates.Click
        Call CallStatesForm()
    End Sub
    Private Sub pctTreeClasses_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctTreeClasses.Click
        Call CallTreeClassesForm()
    End Sub
    Private Sub pctUnitOfMeasure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctUnitOfMeasure.Click
        Call CallUnitOfMeasureForm()
    End Sub
    Private Sub pctExportData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctExportData.Click
        Call CallCopyingForm()
    End Sub
    Private Sub pctReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctReport.Click
        If tabMain.Tabs.Item("Report").Enabled Then
            tabMain.Tabs.Item("Report").Selected = True
        End If
    End Sub
    Private Sub pctStands_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctStands.Click
        If tabMain.Tabs.Item("Stand").Enabled Then
            tabMain.Tabs.Item("Stand").Selected = True
        End If
    End Sub
    Private Sub pctPlots_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctPlots.Click
        If tabMain.Tabs.Item("Plot").Enabled Then
            tabMain.Tabs.Item("Plot").Selected = True
        End If
    End Sub
    Private Sub pctTrees_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctTrees.Click
        If tabMain.Tabs.Item("Tree").Enabled Then
            tabMain.Tabs.Item("Tree").Selected = True
        End If
    End Sub
#End Region

#Region "Tabs Main"
    ''' <summary>
    ''' Runs before a tab switch. While bChange is set the user is asked, and the question is
    ''' whether to cancel, so Yes keeps the current tab and No lets the switch go ahead.
    ''' </summary>
    Private Sub tabMain_ActiveTabChanging(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.ActiveTabChangingEventArgs) Handles tabMain.ActiveTabChanging
        Dim sMsg As String
        Dim iResponse As Integer

        If bChange Then
            sMsg = "Changes have been made.  Would you like to cancel moving to a new screen?"
            iResponse = MsgBox(sMsg, MsgBoxStyle.YesNo, "Change Notification")
            If iResponse = MsgBoxResult.Yes Then
                e.Cancel = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs after a tab switch and prepares the new tab. Each child tab checks its parent's
    ''' selection variable before loading; when that check fails, it shows a message and resets the
    ''' parent's level instead. Each level's selection is taken from its own Created text box when
    ''' that box holds a date, and otherwise set to 1/1/1900, which the resets treat as no record.
    ''' </summary>
    Private Sub tabMain_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabMain.SelectedTabChanged
        Dim iFrom As Integer = 0
        Dim iTo As Integer = 0

        ' On the first selection there may be no previous tab; the exception is swallowed and both
        ' indexes stay at 0.
        Try
            iTo = e.Tab.Index
            iFrom = e.PreviousSelectedTab.Index
        Catch ex As Exception
        End Try

        If tabMain.Tabs.Item("Home").Selected Then ' User selected Home
            HomeReset()
        End If
        If tabMain.Tabs.Item("LandOwner").Selected Then ' User selected LandOwner
            PopulateStates()
            If IsDate(txtLOCreated.Text) Then
                dtLOSelect = CDate(txtLOCreated.Text)
            Else
                dtLOSelect = #1/1/1900#
            End If
            LandOwnersReset()
        End If
        If tabMain.Tabs.Item("Property").Selected Then
            If IsDate(dtLOSelect) Then ' User selected Property
                ' The property header shows the name currently in the landowner text box, so it
                ' reflects the landowner last loaded there.
                txtPropLOName.Text = txtLOName.Text
                If IsDate(txtPropCreated.Text) Then
                    dtPropSelect = CDate(txtPropCreated.Text)
                Else
                    dtPropSelect = #1/1/1900#
                End If
                Call PropertiesReset()
            Else
                MsgBox("Please select a landowner first", , "Error Connection")
                dtLOSelect = #1/1/1900#
                LandOwnersReset()
            End If
        End If
        If tabMain.Tabs.Item("Stand").Selected Then
            If IsDate(dtPropSelect) Then
                ' The stand header is built from the property's fields; for example, township 12N,
                ' range 3W and section 4 give Township: 12N; Range: 3W; Section: 4.
                txtStandProperty.Text = "Township: " + cmbPropTownship.Text + "; Range: " + cmbPropRange.Text + "; Section: " + txtPropSection.Text
                If IsDate(txtStandCreated.Text) Then
                    dtStandSelect = CDate(txtStandCreated.Text)
                Else
                    dtStandSelect = #1/1/1900#
                End If
                Call StandsReset()
            Else
                MsgBox("Please select a property first", , "Error Connection")
                dtPropSelect = #1/1/1900#
                PropertiesReset()
            End If
        End If
        If tabMain.Tabs.Item("Plot").Selected Then
            If IsDate(dtStandSelect) Then ' User selected Stand
                txtPlotStandName.Text = txtStandName.Text
                If IsDate(txtPlotCreated.Text) Then
                    dtPlotSelect = CType(txtPlotCreated.Text, Date)
                Else
                    dtPlotSelect = #1/1/1900#
                End If
                Call PlotsReset()
            Else
                MsgBox("Please select a stand first", , "Error Connection")
                dtStandSelect = "01/01/1899"
                StandsReset()
            End If
        End If
        If tabMain.Tabs.Item("Tree").Selected Then
            If IsDate(dtPlotSelect) Then
                ' The tree header is filled from the plot's notes text box.
                txtTreesPlot.Text = txtPlotNotes.Text
                Call TreesReset()
            Else
                MsgBox("Please select a plot first", , "Error Connection")
                dtPlotSelect = #1/1/1900#
                PlotsReset()
            End If
        End If
        ' Reporting needs only a chosen property, not a stand or a plot.
        If tabMain.Tabs.Item("Report").Selected = True Then
            If IsDate(dtPropSelect) Then
                Call Reporting()
            Else
                MsgBox("Please select a property first", , "Error Connection")
                dtPropSelect = #1/1/1900#
                PropertiesReset()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Keeps the chain consistent: a disabled level disables every level below it, and a disabled
    ''' Property tab also disables Report. Each block disables all of its lower tabs itself, so the
    ''' order of the checks cannot leave a child enabled.
    ''' </summary>
    Private Sub tabMain_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabMain.EnabledChanged
        If tabMain.Tabs.Item("Plot").Enabled = False Then tabMain.Tabs.Item("Tree").Enabled = False
        If tabMain.Tabs.Item("Stand").Enabled = False Then
            tabMain.Tabs.Item("Plot").Enabled = False
            tabMain.Tabs.Item("Tree").Enabled = False
        End If
        If tabMain.Tabs.Item("Property").Enabled = False Then
            tabMain.Tabs.Item("Stand").Enabled = False
            tabMain.Tabs.Item("Plot").Enabled = False
            tabMain.Tabs.Item("Tree").Enabled = False
            tabMain.Tabs.Item("Report").Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Fills the state combo from oIO.StatesList, a sorted list whose keys are the names shown and
    ''' whose values are the flags that cmbLOStates_SelectedIndexChanged reads as Boolean. The flags
    ''' go into the hidden lstLOUSA at the same index as each name, so both lists must be filled
    ''' together. With no states, the plain text box is shown instead of the combo.
    ''' </summary>
    Private Sub PopulateStates()
        Dim iCount As Integer

        Dim slStates As New SortedList

        ' An unsaved landowner, one with no Created date, gets the surveyor's state as its
        ' default.
        If IsDate(txtLOCreated.Text) = False Then
            txtLOState.Text = oIO.SurveyorState()
        End If
        slStates = oIO.StatesList()
        If slStates.Count = 0 Then
            txtLOState.Visible = True
            cmbLOStates.Visible = False
        Else
            txtLOState.Visible = False
            cmbLOStates.Visible = True
            cmbLOStates.Items.Clear()
            lstLOUSA.Items.Clear()
            Dim iSelected As Integer = 0
            For iCount = 0 To slStates.Count - 1
                cmbLOStates.Items.Add(slStates.GetKey(iCount))
                lstLOUSA.Items.Add(slStates.Item(slStates.GetKey(iCount)))
                ' The name that matches txtLOState, ignoring case, is selected. If none matches,
                ' index 0 is used; if several match, the last one wins.
                If StrComp(CType(slStates.GetKey(iCount), String), txtLOState.Text, CompareMethod.Text) = 0 Then
                    iSelected = iCount
                End If
            Next
            ' After Items.Clear the index is -1, so this assignment raises SelectedIndexChanged,
            ' which sets bChange; the callers clear bChange after calling here.
            cmbLOStates.SelectedIndex = iSelected
        End If

    End Sub
    ''' <summary>
    ''' Any selection counts as an edit. The flag stored at the same index in lstLOUSA switches the
    ''' labels between the State/Zip Code and Province/Postal Code wording, and the chosen name is
    ''' copied into txtLOState, which PopulateStates matches against on its next run.
    ''' </summary>
    Private Sub cmbLOStates_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLOStates.SelectedIndexChanged
        Dim iCount As Integer
        Dim bUSA As Boolean

        bChange = True
        iCount = cmbLOStates.SelectedIndex
        bUSA = lstLOUSA.Items.Item(iCount)
        If bUSA Then
            lblLOState.Text = "State:"
            lblLOPostalCode.Text = "Zip Code:"
        Else
            lblLOState.Text = "Province:"
            lblLOPostalCode.Text = "Postal Code:"
        End If
        txtLOState.Text = cmbLOStates.Items.Item(iCount)
    End Sub
#End Region

#Region "Functions LandOwners"
    ''' <summary>
    ''' Loads the grid's current row into the edit fields. Column 8 supplies the key date, which
    ''' LandOwnerReset looks up in the Created column; an empty grid leaves the selection unchanged.
    ''' </summary>
    Private Sub LandOwnerSelected()
        Dim iRow As Integer

        If grdLandOwners.VisibleRowCount = 0 Then Exit Sub ' No landowner selected
        iRow = grdLandOwners.CurrentRowIndex
        dtLOSelect = CDate(grdLandOwners.Item(iRow, 8))
        Call LandOwnerReset()
        itmDelete.Visible = True
        itmCancel.Visible = True
        bChange = False
    End Sub    ' LandOwnerSelected Function
    ''' <summary>
    ''' Rebuilds the landowner screen. The menus switch to edit mode, the table is reread from oIO
    ''' and rebound, and LandOwnerInitial clears the fields. The row whose key equals dtLOSelect is
    ''' then selected and loaded through LandOwnerReset. When no row matches, the fields stay empty
    ''' as a new entry. Errors are shown in a message box.
    ''' </summary>
    Private Sub LandOwnersReset()
        On Error GoTo perror

        itmScreens.Visible = False
        itmCancel.Visible = False
        itmDelete.Visible = False
        itmSave.Visible = True
        itmReset.Visible = True
        grdLandOwners.ReadOnly = True

        dtLandOwners = oIO.LandOwnersRead()

        GridDataSource(grdLandOwners, dtLandOwners)
        Call LandOwnersSetGrid()
        ' LandOwnerInitial disables the child tabs only when dtLOSelect is 1/1/1900, so a
        ' selection kept from another tab stays reachable while its row is searched for below.
        Call LandOwnerInitial()

        If dtLandOwners.Rows.Count = 0 Then
            grdLandOwners.Visible = False
        Else
            ' Shown before a row is selected: Mono's DataGrid cannot hide an edit box opened while it is hidden.
            grdLandOwners.Visible = True
            Dim iLoop As Integer
            iLoop = grdLandOwners.CurrentRowIndex
            ' The row the grid marks as current after rebinding is unselected, so only the matched
            ' row appears selected.
            grdLandOwners.UnSelect(iLoop)

            If IsDate(dtLOSelect) Then
                For iLoop = 0 To dtLandOwners.Rows.Count - 1
                    If dtLOSelect = grdLandOwners.Item(iLoop, 8) Then
                        grdLandOwners.CurrentRowIndex = iLoop
                        grdLandOwners.Select(iLoop)
                        Call LandOwnerReset()
                        Exit For
                    End If
                Next
            Else
                dtLOSelect = #1/1/1900#
                Call LandOwnerInitial()
            End If
        End If

        ' txtLOCreated holds a date only after LandOwnerReset has loaded a stored row. It
        ' therefore decides between the edit layout (dates, Delete, Cancel and the property
        ' button) and the new-entry layout with the search button.
        If IsDate(txtLOCreated.Text) Then
            lblLOCreated.Visible = True
            txtLOCreated.Visible = True
            lblLOLastUpdate.Visible = True
            txtLOLastUpdate.Visible = True
            itmDelete.Visible = True
            itmCancel.Visible = True
            btnLOProp.Visible = True
            btnLOSearch.Visible = False
        Else
            lblLOCreated.Visible = False
            txtLOCreated.Visible = False
            lblLOLastUpdate.Visible = False
            txtLOLastUpdate.Visible = False
            itmDelete.Visible = False
            itmCancel.Visible = False
            btnLOProp.Visible = False
            btnLOSearch.Visible = True
        End If

        ' Focus goes to the name field. bChange is cleared last because loading the state combo
        ' sets it.
        txtLOName.Select()

        bChange = False

        Exit Sub
perror:
        MsgBox("Error: " + Err().Description)
    End Sub
    ''' <summary>
    ''' Hides columns by giving them zero width and shares the grid width among the five shown ones
    ''' (0, 3, 4, 6 and 7). For a grid 603 pixels wide, 603 / 5 = 120.6, which CInt rounds to 121
    ''' per column. Columns 8 and 9 are hidden but still read by index, column 8 as the row key. It
    ''' runs after GridDataSource, while the table is bound.
    ''' </summary>
    Private Sub LandOwnersSetGrid()
        Dim iWidth As Integer
        Dim gts1 As New DataGridTableStyle

        gts1.MappingName = grdLandOwners.DataMember

        grdLandOwners.TableStyles.Clear()
        grdLandOwners.TableStyles.Add(gts1)
        iWidth = grdLandOwners.Width
        iWidth = CInt(iWidth / 5)
        grdLandOwners.TableStyles(0).GridColumnStyles(0).Width = iWidth 'Name
        grdLandOwners.TableStyles(0).GridColumnStyles(1).Width = 0 'AddressLine1
        grdLandOwners.TableStyles(0).GridColumnStyles(2).Width = 0 'AddressLine2
        grdLandOwners.TableStyles(0).GridColumnStyles(3).Width = iWidth 'City
        grdLandOwners.TableStyles(0).GridColumnStyles(4).Width = iWidth 'State
        grdLandOwners.TableStyles(0).GridColumnStyles(5).Width = 0 'PostalCode
        grdLandOwners.TableStyles(0).GridColumnStyles(6).Width = iWidth
        grdLandOwners.TableStyles(0).GridColumnStyles(7).Width = iWidth
        grdLandOwners.TableStyles(0).GridColumnStyles(8).Width = 0
        grdLandOwners.TableStyles(0).GridColumnStyles(9).Width = 0
    End Sub
    ''' <summary>
    ''' Rereads the table and fills the edit fields from the row whose Created value equals
    ''' dtLOSelect. A loaded row enables the Property tab. The 1/1/1900 date or an empty table hides
    ''' the date fields and disables every child tab. If the date is set but no row matches, the
    ''' fields and tabs keep their earlier state.
    ''' </summary>
    Private Sub LandOwnerReset()
        Dim drFound() As DataRow

        dtLandOwners = oIO.LandOwnersRead()

        ' User selected LandOwner Grid item
        If dtLandOwners.Rows.Count > 0 And IsDate(dtLOSelect) And dtLOSelect > #1/1/1900# Then
            ' The filter compares Created with the date's string form, which DataTable.Select
            ' converts to the column's type; only the first row found is used.
            drFound = dtLandOwners.Select("Created = '" & dtLOSelect.ToString & "'")
            If drFound.Length > 0 Then ' Landowner must exist
                txtLOName.Text = drFound(0).Item("Name")
                txtLOAddr1.Text = drFound(0).Item("AddressLine1")
                txtLOAddr2.Text = drFound(0).Item("AddressLine2")
                txtLOCity.Text = drFound(0).Item("City")
                txtLOState.Text = drFound(0).Item("State")
                txtLOPostalCode.Text = drFound(0).Item("PostalCode")
                txtLOPhone.Text = drFound(0).Item("Phone")
                txtLOEMail.Text = drFound(0).Item("EmailAddress")
                txtLOCreated.Text = drFound(0).Item("Created")
                txtLOLastUpdate.Text = drFound(0).Item("LastUpdate")

                txtLOCreated.Visible = True
                lblLOCreated.Visible = True
                lblLOLastUpdate.Visible = True
                txtLOLastUpdate.Visible = True

                tabMain.Tabs.Item("Property").Enabled = True
                btnLOProp.Visible = True
                btnLOSearch.Visible = False
            End If
        Else
            txtLOCreated.Visible = False
            lblLOCreated.Visible = False
            lblLOLastUpdate.Visible = False
            txtLOLastUpdate.Visible = False

            ' If nothing is selected, don't allow access to other screens
            tabMain.Tabs.Item("Property").Enabled = False
            tabMain.Tabs.Item("Stand").Enabled = False
            tabMain.Tabs.Item("Plot").Enabled = False
            tabMain.Tabs.Item("Tree").Enabled = False
            tabMain.Tabs.Item("Report").Enabled = False

            btnLOProp.Visible = False
            btnLOSearch.Visible = True
        End If
        ' Delete and Cancel are offered only for a row saved before, which carries a Created date
        ' later than 1/1/1900.
        If IsDate(txtLOCreated.Text) Then
            If CDate(txtLOCreated.Text) > #1/1/1900# Then ' Must have been saved at least once before
                itmDelete.Visible = True
                itmCancel.Visible = True
            Else
                itmDelete.Visible = False
                itmCancel.Visible = False
            End If
        Else
            itmDelete.Visible = False
            itmCancel.Visible = False
        End If
        ' The combo is refilled after txtLOState is set, so the loaded state becomes its
        ' selection. bChange is cleared afterwards because that selection sets it.
        Call PopulateStates()

        bChange = False
    End Sub
    ''' <summary>
    ''' Clears the landowner fields for a new entry and rebinds the grid. txtLOCreated is cleared
    ''' before PopulateStates, so the combo defaults to the surveyor's state. Child tabs are
    ''' disabled only when no landowner is selected; otherwise they are left as they are.
    ''' </summary>
    Public Sub LandOwnerInitial()
        If dtLOSelect = #1/1/1900# Then
            tabMain.Tabs.Item("Property").Enabled = False
            tabMain.Tabs.Item("Stand").Enabled = False
            tabMain.Tabs.Item("Plot").Enabled = False
            tabMain.Tabs.Item("Tree").Enabled = False
            tabMain.Tabs.Item("Report").Enabled = False
        End If
        btnLOProp.Visible = False
        btnLOSearch.Visible = True

        txtLOCreated.Text = ""
        Call PopulateStates()
        txtLOName.Text = ""
        txtLOAddr1.Text = ""
        txtLOAddr2.Text = ""
        txtLOCity.Text = ""
        txtLOPostalCode.Text = ""
        txtLOPhone.Text = ""
        txtLOEMail.Text = ""
        txtLOLastUpdate.Text = ""
        txtLOCreated.Visible = False
        lblLOCreated.Visible = False
        txtLOLastUpdate.Visible = False
        lblLOLastUpdate.Visible = False

        itmDelete.Visible = False
        itmCancel.Visible = False
        bChange = False
        ' Rebinding the same table skips the unselect loop in GridDataSource, so the grid keeps
        ' its current selection.
        GridDataSource(grdLandOwners, dtLandOwners)
    End Sub

#End Region

End Class
