Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Declarations "

    'Properties

    'Stands

    'Plots


    'Generics
#End Region

#Region " Properties "

    ''' <summary>
    ''' Returns an empty string on success. Otherwise it returns the first missing field's message,
    ''' the error text from PropertiesSave, the timber creation message or a runtime error's
    ''' description.
    ''' </summary>
    Private Function PropertySaveRtn() As String        'save data from the numerous propertytext boxes
        'move the information from the text boxes to the row(record)
        'and save it
        'Return the last error

        On Error GoTo ErrHandler
        Dim row As DataRow                              'working row
        Dim drFound() As DataRow
        Dim sErrDescription As String                   'holds the err.Description of the last error
        ' Set only when a new row is added with Timber checked. Ticking Timber on an existing
        ' property creates no stand or plot.
        Dim CreateTimber As Boolean = False             'do we need to create the timberstand and timberplot

        'Trim the fields on the screen
        txtPropDescription.Text = Trim(txtPropDescription.Text)
        txtPropSection.Text = Trim(txtPropSection.Text)
        cmbPropCounty.Text = Trim(cmbPropCounty.Text)
        cmbPropTownship.Text = Trim(cmbPropTownship.Text)
        cmbPropRange.Text = Trim(cmbPropRange.Text)

        'check that the field(s) are not null
        If Len(txtPropDescription.Text) = 0 Then
            Return "Description must be entered"
        End If
        If Len(txtPropSection.Text) = 0 Then
            Return "Section must be entered"
        End If
        If Len(cmbPropCounty.Text) = 0 Then
            Return "County must be entered"
        End If
        If Len(cmbPropTownship.Text) = 0 Then
            Return "Township must be entered"
        End If
        If Len(cmbPropRange.Text) = 0 Then
            Return "Range must be entered"
        End If

        'Get the information from the text boxes, and any selections and enter into
        'the dataset
        ' Mono's DataGrid locks for good when its bound table gets a first row; the reset binds it again.
        If dtProperties.Rows.Count = 0 Then grdProperties.DataSource = Nothing
        If IsDate(txtPropCreated.Text) Then
            ' The filter compares the Created column with the text box contents, so a match
            ' depends on that text parsing to the stored date. When nothing matches, a new row is
            ' added even though the box held a date.
            drFound = dtProperties.Select("Created = '" & txtPropCreated.Text & "'")
            If drFound.Length > 0 Then
                row = drFound(0)
                row.BeginEdit()
            Else
                row = dtProperties.NewRow
                ' A new row gets the minimum date as Created. Elsewhere in this form, a Created at
                ' or below that date means no saved record is selected.
                row("Created") = Date.MinValue
                row("LandOwner") = dtLOSelect
            End If
            row("Description") = txtPropDescription.Text
            row("Section") = txtPropSection.Text
            row("County") = cmbPropCounty.Text
            row("Township") = cmbPropTownship.Text
            row("Range") = cmbPropRange.Text
            row("State") = txtPropState.Text
            row("LastUpdate") = Now
            row("Timber") = chkPropTimber.Checked
            If drFound.Length > 0 Then
                ' AcceptChanges ends the edit begun above and marks the row Unchanged before it
                ' reaches PropertiesSave. A new row goes there in the Added state instead.
                row.AcceptChanges()
            Else
                dtProperties.Rows.Add(row)
                If chkPropTimber.Checked Then
                    CreateTimber = True
                End If
            End If
        Else
            row = dtProperties.NewRow
            row("Description") = txtPropDescription.Text
            row("Section") = txtPropSection.Text
            row("County") = cmbPropCounty.Text
            row("Township") = cmbPropTownship.Text
            row("Range") = cmbPropRange.Text
            row("State") = txtPropState.Text
            row("LandOwner") = dtLOSelect
            ' This is the same placeholder Created as in the new-row branch above.
            row("Created") = Date.MinValue
            row("LastUpdate") = Now
            row("Timber") = chkPropTimber.Checked
            dtProperties.Rows.Add(row)
            If chkPropTimber.Checked Then
                CreateTimber = True
            End If
        End If

        'update the record on the file
        sErrDescription = oIO.PropertiesSave(row)

        ' Timber creation is tried only after a save that returned blank error text. If creation
        ' fails, its own message replaces that blank result.
        If Len(Trim(sErrDescription)) = 0 Then
            If CreateTimber Then
                'Check/create the timberstand
                If oIO.PropertiesTimberCreated = False Then
                    Return "Error during creation of timber stand and plot"
                End If
            End If
        End If

        Return sErrDescription

' Any runtime error in this function, such as a failed filter or conversion, comes back as its
' message text instead of being raised.
ErrHandler:
        Return Err.Description
    End Function

    Private Sub SelectedProperty()                      'do a select of the grid
        Dim row As Integer

        If Me.grdProperties.VisibleRowCount = 0 Then
            Exit Sub
        End If

        row = grdProperties.CurrentRowIndex
        ' Column 7 of the property grid must hold the Created date. It becomes the key used by the
        ' delete and the stand reads.
        dtPropSelect = Me.grdProperties.Item(row, 7)

        grdProperties.Select(row)

        PropertyReset()
        ' Cleared after PropertyReset, because filling the controls raises the TextChanged
        ' handlers below, which set bChange.
        bChange = False
    End Sub

    Private Sub PropertyDelete()                        'delete the current property
        Dim iAnswer As MsgBoxResult                     'stores answer from msgbox prompt

        If IsDate(txtPropCreated.Text) = False Then
            MsgBox("Must select a row before it can be deleted", , "Delete Notification")
        Else
            ' A Created at or below the minimum date belongs to an unsaved row, which has nothing
            ' to delete.
            If CDate(txtPropCreated.Text) <= Date.MinValue Then
                MsgBox("Must select a row before it can be deleted", , "Delete Notification")
            Else
                iAnswer = MsgBox("Do you wish delete all information related to this record?", MsgBoxStyle.YesNo, "Delete Notification")
                ' Only a Yes answer reaches the delete.
                If iAnswer = MsgBoxResult.No Then
                Else
                    Dim strErrDescription As String
                    ' Deletes by the grid selection key, while the checks above used the text box.
                    ' The two are expected to name the same property.
                    strErrDescription = oIO.PropertiesDelete(dtPropSelect)
                    If Len(strErrDescription) = 0 Then
                        ' Cleared to the minimum date, the form's "nothing selected" value, before
                        ' the property lists and controls are rebuilt.
                        dtPropSelect = Date.MinValue
                        PropertiesReset()
                        PropertyInitial()
                    Else
                        MsgBox(strErrDescription, MsgBoxStyle.Critical, "Change Notification")
                    End If
                End If
            End If
        End If
    End Sub


    Private Sub chkPropTimber_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPropTimber.CheckedChanged
        bChange = True
    End Sub

    Private Sub txtPropDescription_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPropDescription.TextChanged
        bChange = True
    End Sub

    Private Sub txtPropSection_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPropSection.TextChanged
        bChange = True
    End Sub
    ''' <summary>
    ''' A click that also moves the current cell raises both this event and CurrentCellChanged.
    ''' SelectedProperty can then run twice for one click and must give the same result each time.
    ''' </summary>
    Private Sub grdProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdProperties.Click
        SelectedProperty()
    End Sub

    Private Sub grdProperties_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdProperties.CurrentCellChanged
        SelectedProperty()
    End Sub

    Private Sub btnPropLO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPropLO.Click
        If Me.tabMain.Tabs("LandOwner").Enabled = True Then
            Me.tabMain.Tabs("LandOwner").Selected = True
        End If
    End Sub

    Private Sub btnPropStand_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPropStand.Click
        If Me.tabMain.Tabs("Stand").Enabled = True Then
            If chkPropTimber.Checked Then
                'if only one stand go the plot tab and
                'if only one plot at that point then go to the tree tab
                Me.dtStands = oIO.StandsRead(Me.dtPropSelect)

                ' Exactly one stand is selected automatically. With none or several, the user
                ' picks on the stand tab.
                If Me.dtStands.Rows.Count = 1 Then
                    Me.dtStandSelect = Me.dtStands.Rows(0).Item("Created")
                    StandsReset()
                    Me.dtPlots = oIO.PlotsRead(Me.dtStandSelect)
                    ' The plot tab is enabled once the single stand is loaded, even when the tree
                    ' tab is not reached.
                    Me.tabMain.Tabs("Plot").Enabled = True
                    ' Exactly one plot jumps on to the tree tab. Otherwise the stand tab is shown
                    ' with the single stand loaded.
                    If Me.dtPlots.Rows.Count = 1 Then
                        Me.dtPlotSelect = Me.dtPlots.Rows(0).Item("Created")
                        PlotsReset()
                        Me.tabMain.Tabs("Tree").Enabled = True
                        Me.tabMain.Tabs("Tree").Selected = True
                    Else
                        Me.tabMain.Tabs("Stand").Selected = True
                    End If
                Else
                    Me.tabMain.Tabs("Stand").Selected = True
                End If
            Else
                Me.tabMain.Tabs("Stand").Selected = True
            End If
        End If
    End Sub

    Private Sub txtPropCreated_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPropCreated.TextChanged
        'this portion is probably not necessary, but wanted to be sure that we always go down this
        'path on a selection of a new property
        Dim bReset As Boolean = False

        ' A reset runs when either key is the minimum date or the selection changed. Starting a
        ' new property therefore always clears the stand, plot and tree tabs.
        If dtPropSelect = Date.MinValue Or dtPropSelectPrev = Date.MinValue Then
            bReset = True
        End If
        If Not dtPropSelect = dtPropSelectPrev Then
            bReset = True
        End If

        If bReset Then
            StandInitial()
            PlotInitial()
            TreeInitial()

            ' Stand and report tabs stay enabled for a saved property. Plot and tree are always
            ' disabled here until a stand is chosen.
            If Not IsDate(txtPropCreated.Text) Then
                Me.tabMain.Tabs("Stand").Enabled = False
                Me.tabMain.Tabs("Report").Enabled = False
            End If
            Me.tabMain.Tabs("Plot").Enabled = False
            Me.tabMain.Tabs("Tree").Enabled = False

        End If
        ' Kept for the comparison on the next text change.
        dtPropSelectPrev = dtPropSelect
    End Sub

    Private Sub cmbpropStates_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPropStates.SelectedIndexChanged
        Dim iRow As Integer
        Dim bFlag As Boolean

        bChange = True
        iRow = cmbPropStates.SelectedIndex
        ' lstPropUSA is a parallel list. Its item at the same index as the chosen entry is True
        ' for a state and False for a province.
        bFlag = lstPropUSA.Items.Item(iRow)
        If bFlag Then
            lblPropState.Text = "State:"
        Else
            lblPropState.Text = "Province:"
        End If

        ' txtPropState, not the combo, is what PropertySaveRtn writes to the row and what the
        ' county, township and range lists are keyed on.
        txtPropState.Text = cmbPropStates.Items.Item(iRow)
    End Sub

    Private Sub cmbPropStates_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbPropStates.KeyPress
        cmbKeyPress(sender, e)
    End Sub

    Private Sub cmbPropStates_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPropStates.TextChanged
        cmbTextChanged(sender)
    End Sub

    Private Sub cmbPropCounty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbPropCounty.KeyPress
        cmbKeyPress(sender, e)
    End Sub

    Private Sub cmbPropCounty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPropCounty.TextChanged
        cmbTextChangedSimple(sender)
        bChange = True
    End Sub

    Private Sub cmbPropTownship_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbPropTownship.KeyPress
        cmbKeyPress(sender, e)
    End Sub

    Private Sub cmbPropTownship_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPropTownship.TextChanged
        cmbTextChangedSimple(sender)
        bChange = True
    End Sub
    Private Sub cmbPropRange_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbPropRange.KeyPress
        cmbKeyPress(sender, e)
    End Sub

    Private Sub cmbPropRange_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPropRange.TextChanged
        cmbTextChangedSimple(sender)
        bChange = True
    End Sub

    Private Sub txtPropState_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPropState.TextChanged
        bChange = True
    End Sub

    ''' <summary>
    ''' Leaving each combo rebuilds the next list down (state, county, township, range), so each
    ''' list depends on the text of the ones above it.
    ''' </summary>
    Private Sub cmbPropStates_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPropStates.LostFocus
        'populate the county range combo box
        PopulatePropCounty()
    End Sub

    Private Sub cmbPropCounty_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPropCounty.LostFocus
        'populate the township range combo box
        PopulatePropTownship()
    End Sub

    Private Sub cmbPropTownship_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPropTownship.LostFocus
        'populate the range range combo box
        PopulatePropRange()
    End Sub

    Private Sub PopulatePropStates()                    'populate the State range combo box
        Dim i, iState As Integer
        Dim slStates As New SortedList                    'temporary list to hold it


        ' A new property starts with the land owner's state.
        If Not IsDate(txtPropCreated.Text) Then
            'a new record so populate state and province as landowners
            txtPropState.Text = txtLOState.Text
        End If

        'get a list of states
        slStates = oIO.StatesList()

        ' With no state list, the free-text box is shown instead of the combo.
        If slStates.Count = 0 Then
            txtPropState.Visible = True
            cmbPropStates.Visible = False
        Else
            txtPropState.Visible = False
            cmbPropStates.Visible = True

            cmbPropStates.Items.Clear()
            iState = 0
            For i = 0 To slStates.Count - 1               'put the values into the combobox
                ' SortedList keeps keys in sorted order, so the combo is alphabetical. Each key's
                ' value is its USA flag.
                cmbPropStates.Items.Add(slStates.GetKey(i))
                lstPropUSA.Items.Add(slStates(slStates.GetKey(i)))
                ' Matching ignores case. With no match, the first entry is selected.
                If StrComp(slStates.GetKey(i), txtPropState.Text, CompareMethod.Text) = 0 Then
                    iState = i
                End If
            Next

            ' When this changes the index, SelectedIndexChanged runs. It copies the chosen name
            ' into txtPropState and sets bChange.
            cmbPropStates.SelectedIndex = iState
        End If

    End Sub

    Private Sub PopulatePropCounty()                    'populate the in formation for the county range combo box
        Dim i As Integer
        Dim slCounties As New SortedList                    'temporary list to hold it

        slCounties = oIO.PrincipalMeridianCountyList(txtPropState.Text) 'get the arraylist of counties
        cmbPropCounty.Items.Clear()
        ' The blank first item lets the user clear the county.
        cmbPropCounty.Items.Add("")
        For i = 0 To slCounties.Count - 1               'put the values into the combobox
            cmbPropCounty.Items.Add(slCounties.GetKey(i))
        Next

    End Sub

    Private Sub PopulatePropTownship()                  'populate the information for the township combo box
        Dim i As Integer
        Dim slTownships As New SortedList                    'temporary list to hold it

        cmbPropTownship.Items.Clear()                   'clear the township
        cmbPropTownship.Items.Add("")
        ' With no county, the township list holds only the blank entry.
        If Len(Trim(cmbPropCounty.Text)) = 0 Then       'if no county return to the calling sub
            Exit Sub
        End If
        slTownships = oIO.PrincipalMeridianTownshipList(txtPropState.Text, cmbPropCounty.Text)  'get the arraylist of Townships
        For i = 0 To slTownships.Count - 1               'put the values into the combobox
            cmbPropTownship.Items.Add(slTownships.GetKey(i))
        Next

    End Sub

    Private Sub PopulatePropRange()                     'populate the information for the range combo box
        Dim i As Integer
        Dim slRanges As New SortedList                    'temporary list to hold it

        cmbPropRange.Items.Clear()                      'clear the range
        cmbPropRange.Items.Add("")                      'add a blank so that a user can deselect

        If Len(Trim(cmbPropTownship.Text)) = 0 Then     'if no township return to the calling sub
            Exit Sub
        End If


        slRanges = oIO.PrincipalMeridianRangeList(txtPropState.Text, cmbPropCounty.Text, cmbPropTownship.Text)
        For i = 0 To slRanges.Count - 1               'put the values into the combobox
            cmbPropRange.Items.Add(slRanges.GetKey(i))
        Next

    End Sub

#End Region

#Region " Stands"

    Private Sub StandsReset()                           'populates the controls on the stand tabset
        'read the information from the database and populate
        On Error GoTo ErrHandler

        ' The lookup lists are filled first because StandReset selects entries in them by matching
        ' values.
        PopulatePrismFactor()
        PopulateSlope()
        PopulateStandingTree()
        PopulatePractices()

        'reset the menuitems
        Me.itmScreens.Visible = False
        Me.itmCancel.Visible = False
        Me.itmDelete.Visible = False

        Me.itmSave.Visible = True
        Me.itmReset.Visible = True
        Me.grdStands.ReadOnly = True
        Dim iRow As Integer

        Me.dtStands = oIO.StandsRead(dtPropSelect)
        GridDataSource(grdStands, Me.dtStands)
        ' Runs after DataSource is set. The column indexes in StandsSetGrid assume the column
        ' order of the table StandsRead returns.
        StandsSetGrid()

        If Me.dtStands.Rows.Count = 0 Then
            StandInitial()
            grdStands.Visible = False
        Else
            ' Shown before a row is selected: Mono's DataGrid cannot hide an edit box opened while it is hidden.
            grdStands.Visible = True
            iRow = Me.grdStands.CurrentRowIndex
            ' Clears the old highlight before trying to reselect the remembered stand.
            Me.grdStands.UnSelect(iRow)

            'Try to reselect the current row
            If IsDate(Me.dtStandSelect) Then
                For iRow = 0 To Me.dtStands.Rows.Count - 1
                    ' Column 7 of the stand grid holds Created, the stand key kept in
                    ' dtStandSelect.
                    If Me.dtStandSelect = Me.grdStands.Item(iRow, 7) Then
                        Me.grdStands.CurrentRowIndex = iRow
                        Me.grdStands.Select(iRow)
                        StandReset()
                        Exit For
                    End If
                Next
            Else
                StandInitial()
            End If
        End If

        ' txtStandCreated holds a date only after a stand was loaded, so this tells a loaded stand
        ' from an empty form.
        If IsDate(Me.txtStandCreated.Text) Then
            'then we need to set the menu delete and cancel/back to master 
            'and display the timber assignment buttons
            Me.lblStandCreated.Visible = True
            Me.txtStandCreated.Visible = True
            Me.lblStandLastUpdate.Visible = True
            Me.txtStandLastUpdate.Visible = True

            Me.itmDelete.Visible = True
            Me.itmCancel.Visible = True
            Me.btnStandPlot.Visible = True
        Else
            'there is no stand in place so hide it and the go to plot button
            Me.lblStandCreated.Visible = False
            Me.txtStandCreated.Visible = False
            Me.lblStandLastUpdate.Visible = False
            Me.txtStandLastUpdate.Visible = False

            Me.itmDelete.Visible = False
            Me.itmCancel.Visible = False
            Me.btnStandPlot.Visible = False
        End If

        Me.txtStandName.Select()
        ' Cleared last so that filling the controls is not taken as a user edit.
        bChange = False
        Exit Sub

ErrHandler:
        MsgBox("Error: " & Err.Description)
    End Sub


    Private Sub StandsSetGrid()
        Dim grdColW As Integer
        Dim dgts As New DataGridTableStyle

        'Substitute column width
        dgts.MappingName = grdStands.DataMember
        grdStands.TableStyles.Clear()
        grdStands.TableStyles.Add(dgts)

        ' Width 0 hides a column. The grid must have at least 13 columns; a shorter table raises
        ' an error that StandsReset's handler reports.
        grdStands.TableStyles.Item(0).GridColumnStyles(12).Width = 0
        grdStands.TableStyles(0).GridColumnStyles(11).Width = 0
        grdStands.TableStyles(0).GridColumnStyles(10).Width = 0
        grdStands.TableStyles(0).GridColumnStyles(9).Width = 0
        grdStands.TableStyles(0).GridColumnStyles(8).Width = 0
        grdStands.TableStyles(0).GridColumnStyles(7).Width = 0
        grdStands.TableStyles(0).GridColumnStyles(6).Width = 0
        grdStands.TableStyles(0).GridColumnStyles(5).Width = 0
        grdStands.TableStyles(0).GridColumnStyles(4).Width = 0
        grdStands.TableStyles(0).GridColumnStyles(1).Width = 0

        grdColW = Me.grdStands.Width
        ' The division result is rounded back to an Integer. A 500-pixel grid gives 167 per
        ' column, and a 400-pixel grid gives 133.
        grdColW /= 3
        grdStands.TableStyles(0).GridColumnStyles(3).Width = grdColW
        grdStands.TableStyles(0).GridColumnStyles(2).Width = grdColW
        grdStands.TableStyles(0).GridColumnStyles(0).Width = grdColW
    End Sub
    Private Sub StandReset()                            'populates the controls on the stand tabset
        Dim row As DataRow()

        Me.dtStands = oIO.StandsRead(dtPropSelect)
        If Me.dtStands.Rows.Count > 0 And IsDate(Me.dtStandSelect) And Me.dtStandSelect > Date.MinValue Then
            ' The filter uses the date's ToString text, so a match depends on that text parsing
            ' back to the stored Created value under the current culture.
            row = Me.dtStands.Select("Created = '" & Me.dtStandSelect.ToString() & "'")
            If row.Length > 0 Then

                'adding on for missing values
                If IsDBNull(row(0).Item("Description")) Then
                    txtStandDesc.Text = ""
                Else
                    Me.txtStandDesc.Text = Trim(row(0).Item("Description"))
                End If
                If IsDBNull(row(0).Item("GPS")) Then
                    txtStandGPS.Text = ""
                Else
                    txtStandGPS.Text = Trim(row(0).Item("GPS"))
                End If
                '/adding on for missing values

                Me.txtStandAcreage.Text = row(0).Item("Acreage")
                Me.txtStandCreated.Text = row(0).Item("Created")
                Me.txtStandLastUpdate.Text = row(0).Item("LastUpdate")
                Me.calStandReadingDate.Value = row(0).Item("ReadingDate")

                Dim i As Integer                        'all radio buttons and select combo boxes have to be initalized
                ' Items are numeric text compared as integers. With no match, the previous
                ' selection stays.
                For i = 0 To Me.cmbPrismFactor.Items.Count - 1 'these are numeric codes
                    If CInt(Me.cmbPrismFactor.Items.Item(i)) = row(0).Item("PrismFactor") Then
                        Me.cmbPrismFactor.SelectedIndex = i
                        Exit For
                    End If
                Next
                For i = 0 To Me.cmbSlope.Items.Count - 1 'these are numeric codes
                    If CInt(Me.cmbSlope.Items.Item(i)) = row(0).Item("Slope") Then
                        Me.cmbSlope.SelectedIndex = i
                        Exit For
                    End If
                Next
                Me.txtStandName.Text = row(0).Item("Name")
                ' The combo order is fixed: index 0 is standing tree and index 1 is no timber.
                If row(0).Item("StandingTree") Then
                    Me.cmbStandingTree.SelectedIndex = 0        'standing tree
                Else
                    Me.cmbStandingTree.SelectedIndex = 1        'no timber
                End If

                ' A PracticeID of 0 means no practice and selects the first item.
                If row(0).Item("PracticeID") = 0 Then
                    Me.cmbPractice.SelectedIndex = 0
                Else
                    Dim sPractice As String                       'temporary holder for the string itemm

                    'get the string value and select it
                    sPractice = oIO.PracticesReadByPracticeID(row(0).Item("PracticeID"))
                    ' The first item is the fallback when the practice name is not in the list.
                    ' The match ignores case.
                    Me.cmbPractice.SelectedIndex = 0
                    For i = 0 To Me.cmbPractice.Items.Count - 1
                        If StrComp(cmbPractice.Items.Item(i), sPractice, CompareMethod.Text) = 0 Then
                            cmbPractice.SelectedIndex = i               'if found, highlight it
                            Exit For
                        End If
                    Next i
                End If

                Me.txtStandYear.Text = row(0).Item("PracticeYear")
                Me.txtStandCreated.Visible = True
                Me.lblStandCreated.Visible = True

                Me.lblStandLastUpdate.Visible = True
                Me.txtStandLastUpdate.Visible = True

                ' The plot tab is enabled only when the selected stand was found.
                Me.tabMain.Tabs("Plot").Enabled = True
                Me.btnStandPlot.Visible = True
            End If
        Else
            Me.txtStandCreated.Visible = False
            Me.lblStandCreated.Visible = False
            Me.lblStandLastUpdate.Visible = False
            Me.txtStandLastUpdate.Visible = False
            Me.tabMain.Tabs("Plot").Enabled = False
            Me.tabMain.Tabs("Tree").Enabled = False
            Me.btnStandPlot.Visible = False
        End If
        If IsDate(Me.txtStandCreated.Text) Then
            ' Delete and cancel are offered only for a saved stand, whose Created is after the
            ' minimum date.
            If CDate(Me.txtStandCreated.Text) > Date.MinValue Then
                Me.itmDelete.Visible = True
                Me.itmCancel.Visible = True
            Else
                Me.itmDelete.Visible = False
                Me.itmCancel.Visible = False
            End If
        Else
            Me.itmDelete.Visible = False
            Me.itmCancel.Visible = False
        End If
        bChange = False
    End Sub

    Public Sub StandInitial()           'initialize the screen
        ' Plot and tree stay enabled while a stand is still selected. Only the minimum date
        ' disables them.
        If Me.dtStandSelect = Date.MinValue Then
            Me.tabMain.Tabs("Plot").Enabled = False
            Me.tabMain.Tabs("Tree").Enabled = False
        End If
        Me.btnStandPlot.Visible = False
        Me.txtStandCreated.Text = ""
        Me.txtStandDesc.Text = ""
        txtStandGPS.Text = ""
        Me.txtStandAcreage.Text = ""
        Me.txtStandLastUpdate.Text = ""
        Me.txtStandName.Text = ""
        Me.txtStandYear.Text = ""
        Me.txtStandCreated.Visible = False
        Me.lblStandCreated.Visible = False
        Me.txtStandLastUpdate.Visible = False
        Me.lblStandLastUpdate.Visible = False
        Me.itmDelete.Visible = False
        Me.itmCancel.Visible = False
        ' A new stand's reading date defaults to the current date and time.
        calStandReadingDate.Value = Now
        bChange = False
    End Sub

#End Region

End Class
