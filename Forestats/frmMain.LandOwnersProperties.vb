' Form logic for the land owner and property tabs: validating and saving an owner record,
' formatting phone input, searching owners, deleting an owner, and loading, selecting and clearing
' property records. Rows are keyed by their Created date, held in dtLOSelect for the owner and
' dtPropSelect for the property, with #1/1/1900# meaning nothing is selected. Every TextChanged
' handler sets bChange, and the reset and initial routines clear it as their last step. Changing
' the selected owner clears the property, stand, plot and tree screens and disables their tabs,
' while loading a property enables the Stand and Report tabs again.
Option Strict Off
Option Explicit On

Partial Public Class frmMain
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Returns the first validation message that fails, or otherwise whatever oIO.LandOwnersSave
   ''' returns; runtime errors come back as their description instead of being raised.
   ''' </summary>
   Private Function LandOwnerSaveRtn() As String
      'This routine validates and saves the current Land Owner.

      On Error GoTo ERROR_RTN

      ' The trimmed values are written back, so the saved row and the visible fields match and the
      ' length checks below ignore padding.
      txtLOName.Text = Trim(txtLOName.Text)
      txtLOAddr1.Text = Trim(txtLOAddr1.Text)
      txtLOAddr2.Text = Trim(txtLOAddr2.Text)
      txtLOCity.Text = Trim(txtLOCity.Text)
      txtLOState.Text = Trim(txtLOState.Text)
      txtLOPostalCode.Text = Trim(txtLOPostalCode.Text)
      txtLOEMail.Text = Trim(txtLOEMail.Text)

      'Start validating the data entered
      If Len(txtLOName.Text) = 0 Then Return "Name must be entered"

      If Len(txtLOAddr1.Text) = 0 And Len(txtLOAddr2.Text) = 0 Then Return "Address must be entered"
      If Len(txtLOAddr1.Text) = 0 And Len(txtLOAddr2.Text) > 0 Then
         txtLOAddr1.Text = txtLOAddr2.Text
         txtLOAddr2.Text = ""
      End If

      If Len(txtLOCity.Text) = 0 Then Return "City must be entered"
      ' State must be exactly two characters, so "M" or "Mich" is rejected.
      If Len(txtLOState.Text) <> 2 Then Return "State must be entered"
      If Len(txtLOPostalCode.Text) = 0 Then Return "Postal code must be entered"
      Dim iPos As Integer
      Dim sZip, sDash, sZipPlus As String
      ' The postal code format depends on the label caption: a caption starting with "State" (any
      ' case) requires 5 digits or 5 digits, a dash and 4 digits, and any other caption requires
      ' the seven-character letter-digit-letter space digit-letter-digit form.
      If StrComp(Mid(lblLOState.Text, 1, 5), "State", CompareMethod.Text) = 0 Then
         Select Case Len(txtLOPostalCode.Text)
            Case 5
               ' Like "#####" accepts exactly five digits, e.g. "49503".
               If Not txtLOPostalCode.Text Like "#####" Then Return "Please verify postal code is entered correctly"
            Case 10
               sZip = Mid(txtLOPostalCode.Text, 1, 5)
               sDash = Mid(txtLOPostalCode.Text, 6, 1)
               sZipPlus = Mid(txtLOPostalCode.Text, 7, 4)
               ' For "49503-1234" this splits into "49503", "-" and "1234" and checks each part.
               If (StrComp(sDash, "-") <> 0) Or (IsNumeric(sZip) = False) Or (IsNumeric(sZipPlus) = False) Then
                  Return "Please verify postal code is entered correctly"
               End If
            Case Else
               Return "Please verify postal code is entered correctly"
         End Select
      Else
         ' Upper-casing first means "k1a 0b1" is saved as "K1A 0B1".
         txtLOPostalCode.Text = UCase(txtLOPostalCode.Text)
         If Len(txtLOPostalCode.Text) = 7 Then
            iPos = InStr(txtLOPostalCode.Text, " ")
            If iPos = 4 Then
               ' The first and last space must both be at position 4, so the code holds exactly
               ' one space, e.g. "K1A 0B1".
               iPos = InStrRev(txtLOPostalCode.Text, " ")
               If iPos <> 4 Then Return "Please verify postal code is entered correctly"
               If (IsNumeric(Mid(txtLOPostalCode.Text, 1, 1)) = False) And _
                  (IsNumeric(Mid(txtLOPostalCode.Text, 2, 1)) = True) And _
                  (IsNumeric(Mid(txtLOPostalCode.Text, 3, 1)) = False) And _
                  (IsNumeric(Mid(txtLOPostalCode.Text, 5, 1)) = True) And _
                  (IsNumeric(Mid(txtLOPostalCode.Text, 6, 1)) = False) And _
                  (IsNumeric(Mid(txtLOPostalCode.Text, 7, 1)) = True) Then
               Else
                  Return "Please verify postal code is entered correctly"
               End If
            Else
               Return "Please verify postal code is entered correctly"
            End If
         Else
            Return "Please verify postal code is entered correctly"
         End If
      End If

      If Len(txtLOPhone.Text) = 0 Then Return "Phone number must be entered"

      If Len(txtLOEMail.Text) > 0 Then
         iPos = InStr(txtLOEMail.Text, "@")
         ' The only e-mail check is for an "@"; an empty address is allowed.
         If iPos = 0 Then Return "Inavlid e-mail entered"
      End If

      Dim aryFoundRows() As DataRow
      Dim drLandOwner As DataRow

      ' Mono's DataGrid locks for good when its bound table gets a first row; the reset binds it again.
      If dtLandOwners.Rows.Count = 0 Then grdLandOwners.DataSource = Nothing
      ' An owner whose Created date matches a row in dtLandOwners is edited in place; a date that
      ' is not found, or no date at all, produces a new row.
      If IsDate(txtLOCreated.Text) Then
         aryFoundRows = dtLandOwners.Select("Created = '" & txtLOCreated.Text & "'")
         If aryFoundRows.Length > 0 Then
            drLandOwner = aryFoundRows(0)
            drLandOwner.BeginEdit()
         Else
            drLandOwner = dtLandOwners.NewRow()
            ' New rows get #1/1/1900# as Created, the same value that the delete and selection
            ' code read as "nothing selected".
            drLandOwner("Created") = #1/1/1900#
         End If
         drLandOwner("Name") = txtLOName.Text
         drLandOwner("AddressLine1") = txtLOAddr1.Text
         drLandOwner("AddressLine2") = txtLOAddr2.Text
         drLandOwner("City") = txtLOCity.Text
         drLandOwner("State") = txtLOState.Text
         drLandOwner("PostalCode") = txtLOPostalCode.Text
         drLandOwner("Phone") = txtLOPhone.Text
         drLandOwner("EmailAddress") = txtLOEMail.Text
         drLandOwner("LastUpdate") = Now
         If aryFoundRows.Length > 0 Then
            ' AcceptChanges ends the edit begun above and marks the row unchanged in the table;
            ' the write to storage goes through LandOwnersSave below.
            drLandOwner.AcceptChanges()
         Else
            dtLandOwners.Rows.Add(drLandOwner)
         End If
      Else
         drLandOwner = dtLandOwners.NewRow()
         drLandOwner("Name") = txtLOName.Text
         drLandOwner("AddressLine1") = txtLOAddr1.Text
         drLandOwner("AddressLine2") = txtLOAddr2.Text
         drLandOwner("City") = txtLOCity.Text
         drLandOwner("State") = txtLOState.Text
         drLandOwner("PostalCode") = txtLOPostalCode.Text
         drLandOwner("Phone") = txtLOPhone.Text
         drLandOwner("EmailAddress") = txtLOEMail.Text
         drLandOwner("Created") = #1/1/1900#
         drLandOwner("LastUpdate") = Now
         dtLandOwners.Rows.Add(drLandOwner)
      End If

      Return oIO.LandOwnersSave(drLandOwner)

' Reached only through On Error; the normal path has already returned at the Return above.
ERROR_RTN:
      Return Err.Description
   End Function

   ''' <summary>
   ''' Reads the owner key from column 8 of the current grid row, selects that row and reloads the
   ''' owner screen; bChange is cleared last, so TextChanged events raised during the reload do not
   ''' leave the form marked as changed.
   ''' </summary>
   Private Sub SelectedLandOwner()
      If grdLandOwners.VisibleRowCount = 0 Then Exit Sub
      Dim iRow As Integer = grdLandOwners.CurrentRowIndex
      dtLOSelect = grdLandOwners(iRow, 8)
      grdLandOwners.Select(iRow)
      LandOwnerReset()
      bChange = False
   End Sub

   ''' <summary>
   ''' Clicking a row and moving the current cell both lead to the same selection logic.
   ''' </summary>
   Private Sub grdLandOwners_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdLandOwners.Click
      SelectedLandOwner()
   End Sub
   Private Sub grdLandOwners_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdLandOwners.CurrentCellChanged
      SelectedLandOwner()
   End Sub


   ''' <summary>
   ''' Each land owner field sets bChange on edit, so the form knows there is unsaved input.
   ''' </summary>
   Private Sub txtLOName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLOName.TextChanged
      bChange = True
   End Sub

   Private Sub txtLOAddr1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLOAddr1.TextChanged
      bChange = True
   End Sub

   Private Sub txtLOAddr2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLOAddr2.TextChanged
      bChange = True
   End Sub

   Private Sub txtLOCity_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLOCity.TextChanged
      bChange = True
   End Sub

   Private Sub txtLOState_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLOState.TextChanged
      bChange = True
   End Sub

   Private Sub txtLOPostalCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLOPostalCode.TextChanged
      bChange = True
   End Sub

   ''' <summary>
   ''' Reformats the phone number as the user types: dashes are removed, non-digits dropped, and
   ''' dashes inserted after the 3rd and 6th digits.
   ''' </summary>
   Private Sub txtLOPhone_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLOPhone.TextChanged
      bChange = True
      Dim i As Integer
      Dim sInput As String = Trim(txtLOPhone.Text)
      Dim sOutput As String
      ' The caret position is captured before Text is reassigned, because the assignment moves it.
      Dim iPosCursor As Integer = txtLOPhone.SelectionStart

      sOutput = ""
      sInput = Replace(sInput, "-", "")         'Temporarily remove any existing dashes

      For i = 1 To Len(sInput)
         If IsNumeric(Mid(sInput, i, 1)) Then
            sOutput = sOutput & Mid(sInput, i, 1)
         End If
      Next
      ' Worked example: "5551234567" becomes "555-1234567" here and "555-123-4567" on the next
      ' line; extra digits stay on the end, so "12345678901" becomes "123-456-78901".
      If Len(sOutput) > 3 Then sOutput = Mid(sOutput, 1, 3) & "-" & Mid(sOutput, 4)
      If Len(sOutput) > 7 Then sOutput = Mid(sOutput, 1, 7) & "-" & Mid(sOutput, 8)
      ' Reformatting text that is already formatted gives the same string, so the TextChanged
      ' raised by this assignment settles without further change.
      txtLOPhone.Text = sOutput
      ' A caret at 4 or 8 sits just before an inserted dash and is moved past it, so typing
      ' continues after the dash.
      If (iPosCursor = 4) Or (iPosCursor = 8) Then iPosCursor = iPosCursor + 1
      txtLOPhone.SelectionStart = iPosCursor
   End Sub

   Private Sub txtLOEMail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLOEMail.TextChanged
      bChange = True
   End Sub

   ''' <summary>
   ''' Deletes the selected owner after confirmation; a missing date or the #1/1/1900# value counts
   ''' as no selection.
   ''' </summary>
   Private Sub LandOwnerDelete()
      Dim iRet As Integer
      Dim sReturn As String

      If IsDate(txtLOCreated.Text) = False Then
         MsgBox("Must select a row before it can be deleted", , "Delete Notification")
         Exit Sub
      End If
      If CDate(txtLOCreated.Text) <= #1/1/1900# Then
         MsgBox("Must select a row before it can be deleted", , "Delete Notification")
         Exit Sub
      End If

      iRet = MsgBox("Do you wish delete all information related to this record?", vbYesNo, "Delete Notification")
      If iRet = vbNo Then Exit Sub

      ' An empty return string means the delete succeeded; the key is then reset and the owner
      ' list and screen are reloaded.
      sReturn = oIO.LandOwnersDelete(dtLOSelect)
      If Len(sReturn) = 0 Then
         dtLOSelect = #1/1/1900#
         LandOwnersReset()
         LandOwnerInitial()
      Else
         MsgBox(sReturn, MsgBoxStyle.Critical, "Change Notification")
      End If
   End Sub

   ''' <summary>
   ''' Moves to the Property tab only when that tab is enabled, i.e. an owner has been loaded.
   ''' </summary>
   Private Sub btnLOProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLOProp.Click
      If tabMain.Tabs.Item("Property").Enabled Then
         tabMain.Tabs.Item("Property").Selected = True
      End If
   End Sub

   ''' <summary>
   ''' Runs whenever the displayed owner changes and clears the dependent screens when the owner is
   ''' new, unset or different from the one seen last.
   ''' </summary>
   Private Sub txtLOCreated_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLOCreated.TextChanged
      Dim bInitialize As Boolean = False

      ' When either key is the #1/1/1900# value the screens are always cleared; reselecting the
      ' same real owner leaves them alone.
      If dtLOSelect = #1/1/1900# Or _
         dtLOSelectPrev = #1/1/1900# Then bInitialize = True

      If dtLOSelect <> dtLOSelectPrev Then bInitialize = True

      If bInitialize Then
         PropertyInitial()
         StandInitial()
         PlotInitial()
         TreeInitial()
         ' The Property tab is disabled only when no owner date is shown; the Stand, Plot, Tree
         ' and Report tabs are disabled in every case that reaches this block.
         If IsDate(txtLOCreated.Text) = False Then
            tabMain.Tabs.Item("Property").Enabled = False
         End If
         tabMain.Tabs.Item("Stand").Enabled = False
         tabMain.Tabs.Item("Plot").Enabled = False
         tabMain.Tabs.Item("Tree").Enabled = False
         tabMain.Tabs.Item("Report").Enabled = False
      End If
      ' Remembers the key so the next change can be compared with it.
      dtLOSelectPrev = dtLOSelect
   End Sub

   ''' <summary>
   ''' Builds a DataTable filter from each non-empty search field, joined with "and"; with no fields
   ''' filled, the grid shows the full owner table again.
   ''' </summary>
   Private Sub btnLOSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLOSearch.Click
      Dim sFilter As String
      If Len(Trim(txtLOName.Text)) > 0 Then
         ' Single quotes are doubled so the value stays inside its quoted literal, e.g. O'Hara
         ' becomes O''Hara.
         sFilter = "Name like '" & Replace(Trim(txtLOName.Text), "'", "''") & "' and "
      End If
      If Len(Trim(txtLOAddr1.Text)) > 0 Then
         sFilter = sFilter & "AddressLine1 like '" & Replace(Trim(txtLOAddr1.Text), "'", "''") & "' and "
      End If
      If Len(Trim(txtLOAddr2.Text)) > 0 Then
         sFilter = sFilter & "AddressLine2 like '" & Replace(Trim(txtLOAddr2.Text), "'", "''") & "' and "
      End If
      If Len(Trim(txtLOPostalCode.Text)) > 0 Then
         sFilter = sFilter & "PostalCode like '" & Replace(txtLOPostalCode.Text, "'", "''") & "' and "
      End If
      If Len(Trim(txtLOPhone.Text)) > 0 Then
         sFilter = sFilter & "Phone like '" & Replace(txtLOPhone.Text, "'", "''") & "' and "
      End If
      If Len(Trim(txtLOEMail.Text)) > 0 Then
         sFilter = sFilter & "EmailAddress like '" & Replace(txtLOEMail.Text, "'", "''") & "' and "
      End If

      If Len(sFilter) > 0 Then
         ' A "%" the user typed is bracketed first so it matches literally; only then are
         ' wildcards added around each value.
         sFilter = Replace(sFilter, "%", "[%]")
         ' Together with the next line this wraps each value, so Name like 'Smith' and becomes
         ' Name like '%Smith%' and.
         sFilter = Replace(sFilter, "like '", "like '%")
         sFilter = Replace(sFilter, "' and", "%' and")
         ' Removes the trailing " and ", which is five characters long.
         sFilter = Mid(sFilter, 1, Len(sFilter) - 5)

         Dim dt As New DataTable
         dt = oIO.LandOwnersSearch(sFilter)
         GridDataSource(grdLandOwners, dt)
      Else
         GridDataSource(grdLandOwners, dtLandOwners)
      End If
   End Sub

   ''' <summary>
   ''' The state combo's key and text handling is delegated to shared helpers.
   ''' </summary>
   Private Sub cmbLOStates_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbLOStates.KeyPress
      cmbKeyPress(sender, e)
   End Sub

   Private Sub cmbLOStates_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLOStates.TextChanged
      cmbTextChanged(sender)
   End Sub

   ''' <summary>
   ''' Rebuilds the property tab for the selected owner: menu items, the four lookup lists, the grid
   ''' and, when dtPropSelect matches a row, that property's details.
   ''' </summary>
   Private Sub PropertiesReset()

      On Error GoTo ERROR_RTN

      itmScreens.Visible = False
      itmCancel.Visible = False
      itmDelete.Visible = False
      itmSave.Visible = True
      itmReset.Visible = True

      PopulatePropStates()
      PopulatePropCounty()
      PopulatePropTownship()
      PopulatePropRange()
      grdProperties.ReadOnly = True

      Dim iRow As Integer
      ' The properties are read for the owner in dtLOSelect, so that key must be set before this
      ' runs.
      dtProperties = oIO.PropertiesRead(dtLOSelect)
      GridDataSource(grdProperties, dtProperties)
      PropertiesSetGrid()
      PropertyInitial()

      If dtProperties.Rows.Count = 0 Then
         grdProperties.Visible = False
      Else
         ' Shown before a row is selected: Mono's DataGrid cannot hide an edit box opened while it is hidden.
         grdProperties.Visible = True
         iRow = grdProperties.CurrentRowIndex
         grdProperties.UnSelect(iRow)
         If IsDate(dtPropSelect) Then
            ' Column 7 of the grid holds the property's Created key; the first row that matches
            ' becomes current and its details are loaded.
            For iRow = 0 To dtProperties.Rows.Count - 1
               If dtPropSelect = grdProperties(iRow, 7) Then
                  grdProperties.CurrentRowIndex = iRow
                  grdProperties.Select(iRow)
                  PropertyReset()
                  Exit For
               End If
            Next
         Else
            PropertyInitial()
         End If
      End If

      ' The Created and LastUpdate fields and the Delete and Cancel items appear only when a
      ' property is loaded; the Timber box can be changed only for a property that is not yet
      ' saved.
      If IsDate(txtPropCreated.Text) Then
         lblPropCreated.Visible = True
         txtPropCreated.Visible = True
         lblPropLastUpdate.Visible = True
         txtPropLastUpdate.Visible = True
         itmDelete.Visible = True
         itmCancel.Visible = True
         btnPropStand.Visible = True
         chkPropTimber.Enabled = False
      Else
         lblPropCreated.Visible = False
         txtPropCreated.Visible = False
         lblPropLastUpdate.Visible = False
         txtPropLastUpdate.Visible = False
         itmDelete.Visible = False
         itmCancel.Visible = False
         btnPropStand.Visible = True
         chkPropTimber.Enabled = True
      End If
      txtPropDescription.Select()
      bChange = False
      ' Exit Sub keeps the normal path out of the error handler below.
      Exit Sub

ERROR_RTN:
      MsgBox("Error: " & Err.Description)
   End Sub
   ''' <summary>
   ''' Adding a table style mapped to the grid's data member gives one column style per bound
   ''' column; columns 5 to 8 are hidden and columns 0 to 4 share the width.
   ''' </summary>
   Private Sub PropertiesSetGrid()
      Dim iWidth As Integer
      Dim dgts As New DataGridTableStyle
      dgts.MappingName = grdProperties.DataMember

      grdProperties.TableStyles.Clear()
      grdProperties.TableStyles.Add(dgts)
      grdProperties.TableStyles(0).GridColumnStyles(8).Width = 0
      grdProperties.TableStyles(0).GridColumnStyles(7).Width = 0
      grdProperties.TableStyles(0).GridColumnStyles(6).Width = 0
      grdProperties.TableStyles(0).GridColumnStyles(5).Width = 0
      iWidth = grdProperties.Width
      ' With Option Strict Off, the division gives a Double that is rounded on assignment: a width
      ' of 603 gives 120.6, stored as 121.
      iWidth = iWidth / 5
      grdProperties.TableStyles(0).GridColumnStyles(4).Width = iWidth
      grdProperties.TableStyles(0).GridColumnStyles(3).Width = iWidth
      grdProperties.TableStyles(0).GridColumnStyles(2).Width = iWidth
      grdProperties.TableStyles(0).GridColumnStyles(1).Width = iWidth
      grdProperties.TableStyles(0).GridColumnStyles(0).Width = iWidth
   End Sub
   ''' <summary>
   ''' Reloads the owner's properties and, if dtPropSelect is a real date that matches a row, fills
   ''' the property fields and enables the Stand and Report tabs.
   ''' </summary>
   Private Sub PropertyReset()
      Dim aryFoundRows() As DataRow
      Dim iRow As Integer

      dtProperties = oIO.PropertiesRead(dtLOSelect)
      If dtProperties.Rows.Count > 0 And IsDate(dtPropSelect) And dtPropSelect > #1/1/1900# Then
         aryFoundRows = dtProperties.Select("Created = '" & dtPropSelect.ToString & "'")
         If aryFoundRows.Length > 0 Then
            txtPropDescription.Text = aryFoundRows(0).Item("Description")
            txtPropSection.Text = aryFoundRows(0).Item("Section")
            If aryFoundRows(0).Item("Timber") Then
               chkPropTimber.Checked = True
            Else
               chkPropTimber.Checked = False
            End If
            ' The lists are matched in the order state, county, township, range, ignoring case;
            ' each list is refilled after the combo above it is set and before it is searched, and
            ' an unmatched value leaves that combo's selection unchanged.
            For iRow = 0 To cmbPropStates.Items.Count - 1
               If StrComp(cmbPropStates.Items.Item(iRow), aryFoundRows(0).Item("State"), CompareMethod.Text) = 0 Then
                  cmbPropStates.SelectedIndex = iRow
                  Exit For
               End If
            Next
            PopulatePropCounty()
            For iRow = 0 To cmbPropCounty.Items.Count - 1
               If StrComp(cmbPropCounty.Items.Item(iRow), aryFoundRows(0).Item("County"), CompareMethod.Text) = 0 Then
                  cmbPropCounty.SelectedIndex = iRow
                  Exit For
               End If
            Next
            PopulatePropTownship()
            For iRow = 0 To cmbPropTownship.Items.Count - 1
               If StrComp(cmbPropTownship.Items.Item(iRow), aryFoundRows(0).Item("Township"), CompareMethod.Text) = 0 Then
                  cmbPropTownship.SelectedIndex = iRow
                  Exit For
               End If
            Next
            PopulatePropRange()
            For iRow = 0 To cmbPropRange.Items.Count - 1
               If StrComp(cmbPropRange.Items.Item(iRow), aryFoundRows(0).Item("Range"), CompareMethod.Text) = 0 Then
                  cmbPropRange.SelectedIndex = iRow
                  Exit For
               End If
            Next
            txtPropCreated.Text = aryFoundRows(0).Item("Created")
            txtPropLastUpdate.Text = aryFoundRows(0).Item("LastUpdate")
            txtPropCreated.Visible = True
            lblPropCreated.Visible = True
            lblPropLastUpdate.Visible = True
            txtPropLastUpdate.Visible = True
            tabMain.Tabs.Item("Stand").Enabled = True
            tabMain.Tabs.Item("Report").Enabled = True
            chkPropTimber.Enabled = False
            'Clean up report in browser control that was selected
            vwrReports.ReportSource = Nothing
            vwrReports.RefreshReport()
            btnPropStand.Visible = True
         End If
      Else
         ' With no properties or no property selected, the detail fields are hidden and all tabs
         ' after Property are disabled.
         txtPropCreated.Visible = False
         lblPropCreated.Visible = False
         lblPropLastUpdate.Visible = False
         txtPropLastUpdate.Visible = False
         chkPropTimber.Enabled = True
         tabMain.Tabs.Item("Stand").Enabled = False
         tabMain.Tabs.Item("Plot").Enabled = False
         tabMain.Tabs.Item("Tree").Enabled = False
         tabMain.Tabs.Item("Report").Enabled = False
         btnPropStand.Visible = False
      End If

      ' Delete and Cancel are offered only for a Created date later than #1/1/1900#.
      If IsDate(txtPropCreated.Text) Then
         If CDate(txtPropCreated.Text) > #1/1/1900# Then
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
      bChange = False
   End Sub

   ''' <summary>
   ''' Clears the property fields for a new entry; the later tabs are disabled only when no property
   ''' is selected.
   ''' </summary>
   Public Sub PropertyInitial()
      'Initialize the property screen and disable variuous things

      If dtPropSelect = #1/1/1900# Then
         tabMain.Tabs.Item("Stand").Enabled = False
         tabMain.Tabs.Item("Plot").Enabled = False
         tabMain.Tabs.Item("Tree").Enabled = False
         tabMain.Tabs.Item("Report").Enabled = False
      End If
      btnPropStand.Visible = False
      txtPropCreated.Text = ""
      txtPropDescription.Text = ""
      txtPropSection.Text = ""
      txtPropLastUpdate.Text = ""
      chkPropTimber.Checked = False
      chkPropTimber.Enabled = True
      PopulatePropStates()
      ' Copies the owner's state by index, so both state lists must hold their items in the same
      ' order.
      cmbPropStates.SelectedIndex = cmbLOStates.SelectedIndex
      PopulatePropCounty()
      PopulatePropTownship()
      PopulatePropRange()
      ' Setting index 0 expects each refilled list to hold at least one item; SelectedIndex 0 on
      ' an empty ComboBox throws.
      cmbPropCounty.SelectedIndex = 0
      cmbPropTownship.SelectedIndex = 0
      cmbPropRange.SelectedIndex = 0

      txtPropCreated.Visible = False
      lblPropCreated.Visible = False
      txtPropLastUpdate.Visible = False
      lblPropLastUpdate.Visible = False

      itmDelete.Visible = False
      itmCancel.Visible = False
      chkPropTimber.Enabled = True
      bChange = False
   End Sub
End Class
