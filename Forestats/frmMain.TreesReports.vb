Imports System.EventArgs
Imports Microsoft.VisualBasic
Imports System.Data.DataTable
Imports System.Data.DataView

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Trees"
    ' Trees Changed Event
    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemove.Click
        Dim btn As Button = sender
        Dim iRowSel As Integer
        Dim I, J, K, X As Integer
        Dim cmbSpecies, cmbClass, cmbNextSpecies, cmbNextClass As ComboBox
        Dim txtDBH, txtLength, txtQuantity, txtTenYear, txtNextDBH, txtNextLength, txtSplit As TextBox
        Dim txtNextQuantity, txtNextTenYear, txtNextSplit As TextBox
        bChange = True
        ' Each tree row owns 9 consecutive panel controls, so index / 9 gives the row. IndexOf
        ' returns -1 for a control not in the panel, and Int(-1 / 9) floors to -1, which exits.
        iRowSel = Int(pnlTrees.Controls.IndexOf(btn) / 9)
        If iRowSel < 0 Then Exit Sub
        ' Move all rows after selected up one row
        I = iRowSel + 1
        ' Shift each later row up by one, copying row J's text into row J - 1. iRowSel rises with
        ' J, so K always points one row above X. As in TreesPopulate, no split dialog opens meanwhile.
        bTreePopulate = True
        For J = I To iRow - 1
            K = iRowSel * 9
            cmbSpecies = pnlTrees.Controls(K + 1)
            txtDBH = pnlTrees.Controls(K + 2)
            txtLength = pnlTrees.Controls(K + 3)
            cmbClass = pnlTrees.Controls(K + 4)
            txtQuantity = pnlTrees.Controls(K + 5)
            txtTenYear = pnlTrees.Controls(K + 6)
            txtSplit = pnlTrees.Controls(K + 8)
            ' Set indexes for the view to be moved up
            X = J * 9
            ' Slots 0 and 7, the buttons, are not copied.
            cmbNextSpecies = pnlTrees.Controls(X + 1)
            txtNextDBH = pnlTrees.Controls(X + 2)
            txtNextLength = pnlTrees.Controls(X + 3)
            cmbNextClass = pnlTrees.Controls(X + 4)
            txtNextQuantity = pnlTrees.Controls(X + 5)
            txtNextTenYear = pnlTrees.Controls(X + 6)
            txtNextSplit = pnlTrees.Controls(X + 8)
            cmbSpecies.Text = cmbNextSpecies.Text
            cmbClass.Text = cmbNextClass.Text
            txtDBH.Text = txtNextDBH.Text
            txtLength.Text = txtNextLength.Text
            txtQuantity.Text = txtNextQuantity.Text
            txtTenYear.Text = txtNextTenYear.Text
            txtSplit.Text = txtNextSplit.Text
            iRowSel += 1
        Next
        bTreePopulate = False
        ' Remove last row of objects
        iRow -= 1
        K = iRow * 9
        ' Remove from the highest index down. Removing K first would shift the later controls down
        ' and the next index would then hit the wrong control.
        pnlTrees.Controls.Remove(pnlTrees.Controls(K + 8))
        pnlTrees.Controls.Remove(pnlTrees.Controls(K + 7))
        pnlTrees.Controls.Remove(pnlTrees.Controls(K + 6))
        pnlTrees.Controls.Remove(pnlTrees.Controls(K + 5))
        pnlTrees.Controls.Remove(pnlTrees.Controls(K + 4))
        pnlTrees.Controls.Remove(pnlTrees.Controls(K + 3))
        pnlTrees.Controls.Remove(pnlTrees.Controls(K + 2))
        pnlTrees.Controls.Remove(pnlTrees.Controls(K + 1))
        pnlTrees.Controls.Remove(pnlTrees.Controls(K))
        ' Step the next-row position back one row height so a newly added row takes the place of
        ' the removed one.
        iYLoc = iYLoc - iYInc
        ' When the panel has no controls left, TreesAddColumn is called.
        If pnlTrees.Controls.Count = 0 Then TreesAddColumn()
        bChange = True
    End Sub

    Private Function TreesSaveRtn() As Boolean
        Dim bError As Boolean
        Dim dtTemp As dataTable
        Dim I As Integer
        Dim sMsg, sError As String
        Dim bSaved As Boolean = False
        Dim cmbSpecies, cmbClass As ComboBox
        Dim iPos As Integer
        Dim txtDBH, txtLength, txtQuantity, txtTenYear, txtSplit As TextBox
        Dim dr As DataRow


        ' Delete existing records as screen has to process all records to be sure they are
        ' correctly identified as modified. A copy is kept to put back if validation fails.
        dtTemp = dtTrees.Copy
        For I = dtTrees.Rows.Count - 1 To 0 Step -1
            dtTrees.Rows.RemoveAt(I)
        Next
        ' Process trees data area validating and adding to the table any records found modified
        bError = False
        For I = 0 To iRow - 1
            iPos = I * 9
            cmbSpecies = pnlTrees.Controls(iPos + 1)
            txtDBH = pnlTrees.Controls(iPos + 2)
            txtLength = pnlTrees.Controls(iPos + 3)
            cmbClass = pnlTrees.Controls(iPos + 4)
            txtQuantity = pnlTrees.Controls(iPos + 5)
            txtTenYear = pnlTrees.Controls(iPos + 6)
            txtSplit = pnlTrees.Controls(iPos + 8)
            ' Any data in dbh or length translates to record that needs to be added to table
            If Len(Trim(txtDBH.Text)) > 0 Or Len(Trim(txtLength.Text)) > 0 Then
                ' Validate number data found in quantity, dbh, length or growth.
                If Not IsNumeric(txtDBH.Text) Or Not IsNumeric(txtLength.Text) Or Not IsNumeric(txtQuantity.Text) Then
                    bError = True
                    Exit For
                End If
                If Len(Trim(txtTenYear.Text)) > 0 And Not IsNumeric(txtTenYear.Text) Then  ' OK If empty
                    bError = True
                    Exit For
                End If
                ' "Split" is matched case-insensitively. A split row needs its class typed in slot
                ' 8.
                If StrComp(cmbClass.Text, "Split", CompareMethod.Text) = 0 And Len(Trim(txtSplit.Text)) = 0 Then
                    bError = True
                    Exit For
                End If
                If StrComp(cmbClass.Text, "Split", CompareMethod.Text) <> 0 And Len(Trim(cmbClass.Text)) = 0 Then
                    bError = True
                    Exit For
                End If
                dr = dtTrees.NewRow
                dr("SpeciesCode") = cmbSpecies.Text
                ' IsNumeric accepts decimals, and CInt rounds them to even: "12.6" gives 13 and
                ' "12.5" gives 12. A value beyond the Integer range passes IsNumeric but makes
                ' CInt throw OverflowException.
                dr("DBH") = CInt(txtDBH.Text)
                dr("Length") = CInt(txtLength.Text)
                dr("Quantity") = CInt(txtQuantity.Text)
                If StrComp(cmbClass.Text, "Split", CompareMethod.Text) = 0 Then
                    dr("ClassID") = txtSplit.Text
                Else
                    dr("ClassID") = cmbClass.Text
                End If
                ' Ten-year growth is optional and is the only value kept as Decimal.
                If IsNumeric(txtTenYear.Text) Then
                    dr("TenYear") = CDec(txtTenYear.Text)
                Else
                    dr("TenYear") = ""
                End If
                dtTrees.Rows.Add(dr)
            End If
        Next
        If bError Then
            dtTrees.Clear()
            dtTrees.Merge(dtTemp)
            sMsg = "Please verify DBH, length, and quantity are numeric" & vbNewLine & _
                    "Please also verify valid class is selected including splits" & vbNewLine & _
                    "If ten year growth entered, please verify it is numeric"
            MsgBox(sMsg, , "Change Notification")
            Exit Function
        End If
        ' If we reach this point all validation has passed, Now call IO save routine for trees data
        sError = oIO.TreesSave(dtPlotSelect, dtTrees)
        If Len(sError) > 0 Then
            MsgBox(sError, , "Change Notification")
            Exit Function
        End If
        bChange = False
        bSaved = True
        ' True only after validation and the IO save both succeed.
        TreesSaveRtn = bSaved
    End Function
#End Region

    Private Sub grdTrees_Click(ByVal sender As Object, ByVal e As EventArgs) Handles grdTrees.Click
        If tabMain.Tabs("Tree").Enabled = True Then tabMain.Tabs("Tree").Selected = True
    End Sub

    Private Sub grdTrees_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs) Handles grdTrees.CurrentCellChanged
        If tabMain.Tabs("Tree").Enabled = True Then tabMain.Tabs("Tree").Selected = True
    End Sub

    Private Sub btnTreePlot_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTreePlot.Click
        ' Does nothing while the Plot tab is disabled. With the timber box checked the Property
        ' tab is preferred, falling back to Plot.
        If tabMain.Tabs("Plot").Enabled = True Then
            If Me.chkPropTimber.Checked = True Then
                If tabMain.Tabs("Property").Enabled = True Then
                    tabMain.Tabs("Property").Selected = True
                Else
                    tabMain.Tabs("Plot").Selected = True
                End If
            Else
                tabMain.Tabs("Plot").Selected = True
            End If
        End If
    End Sub

#Region "Navigation button"
    Private Sub btnTreePrevPlot_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTreePrevPlot.Click
        ' After sorting the dataview for the screen grid Shift rows resorts the underlying dataTable.
        ' Now that datecreated is not the key and can resort we can not use seek
        Dim dr As DataRow()
        Dim X, iAnswer As Integer

        ' Answering No moves on without saving. If a save is attempted and fails, the current plot
        ' stays selected.
        If bChange Then
            iAnswer = MsgBox("Changes have been made.  Do you wish to save them before continuing?", MsgBoxStyle.YesNo, "Change Notification")
            If iAnswer = MsgBoxResult.Yes Then
                If Not TreesSaveRtn() Then
                    MsgBox("Error during save", MsgBoxStyle.Critical, "Change Notification")
                    Exit Sub
                End If
            End If
        End If
        ' Picks the latest Created earlier than the current plot. With plots at 9:00, 10:00 and
        ' 11:00 and the current one at 11:00, 10:00 is chosen.
        dr = dtPlots.Select("Created < '" & dtPlotSelect.ToString & "'")
        If dr.Length > 0 Then
            ' Tricky part to locate the next dtPlotSelect from the previous _
            ' Check each row to see if created date is less than dtPlotSelect _
            ' and set larger of this datetime or nextPlotfound.
            ' for this to work set prevPlot to an early date value to start
            Dim prevPlot As DateTime = #1/1/1900#
            For X = 0 To dr.Length - 1
                If prevPlot < dr(X)("Created") Then
                    prevPlot = dr(X)("Created")
                End If
            Next
            dtPlotSelect = prevPlot
            PlotsReset()
            txtTreesPlot.Text = txtPlotNotes.Text
            TreesReset()
        Else
            MsgBox("No plot found before current plot", , "Previous Plot")
            Exit Sub
        End If
    End Sub

    Private Sub btnTreeNextPlot_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTreeNextPlot.Click
        ' After sorting the dataview for the screen grid Shift rows resorts the underlying dataTable.
        ' Now that datecreated is not the key and can resort we can not use seek
        Dim dr As DataRow()
        Dim X, iAnswer As Integer

        If bChange Then
            iAnswer = MsgBox("Changes have been made.  Do you wish to save them before continuing?", MsgBoxStyle.YesNo, "Change Notification")
            If iAnswer = MsgBoxResult.Yes Then
                If Not TreesSaveRtn() Then
                    MsgBox("Error during save", MsgBoxStyle.Critical, "Change Notification")
                    Exit Sub
                End If
            End If
        End If
        ' Picks the earliest Created later than the current plot. With plots at 9:00, 10:00 and
        ' 11:00 and the current one at 9:00, 10:00 is chosen.
        dr = dtPlots.Select("Created > '" & dtPlotSelect.ToString & "'")
        If dr.Length > 0 Then
            ' Tricky part to locate the next dtPlotSelect from the following _
            ' Check each row to see if created date is greater than dtPlotSelect _
            ' and set smaller of this datetime or nextPlotfound
            Dim nextPlot As Date = dr(0)("Created")
            For X = 1 To dr.Length - 1
                If nextPlot > dr(X)("Created") Then
                    nextPlot = dr(X)("Created")
                End If
            Next
            dtPlotSelect = nextPlot
            PlotsReset()
            txtTreesPlot.Text = txtPlotNotes.Text
            TreesReset()
        Else
            MsgBox("No plot found after current plot", , "Next Plot")
            Exit Sub
        End If
    End Sub

    Private Sub btnTreeNewPlot_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTreeNewPlot.Click
        Dim drNew, drFound() As DataRow
        Dim sError, sNotes As String
        Dim X, iAnswer As Integer

        If bChange Then
            iAnswer = MsgBox("Changes have been made.  Do you wish to save them before continuing?", MsgBoxStyle.YesNo, "Change Notification")
            If iAnswer = MsgBoxResult.Yes Then
                If Not TreesSaveRtn() Then
                    MsgBox("Error during save", MsgBoxStyle.Critical, "Change Notification")
                    Exit Sub
                End If
            End If
        End If
        ' Get the notes default description   
        sNotes = "Plot " & Trim(Str(dtPlots.Rows.Count + 1))
        ' Save the Plot to the table
        drNew = dtPlots.NewRow
        ' The placeholder Created is saved as shown. The plots table is then re-read from storage,
        ' so later lookups use the stored values.
        drNew("Created") = #1/1/1900#
        drNew("Stand") = dtStandSelect
        drNew("Notes") = sNotes
        drNew("LastUpdate") = Now
        dtPlots.Rows.Add(drNew)
        sError = oIO.PlotsSave(drNew)
        If Len(Trim(sError)) > 0 Then
            MsgBox(sError, , "Change Notification")
            Exit Sub
        Else
            dtPlots = oIO.PlotsRead(dtStandSelect)
            ' Moves to the latest plot created after the current one, which is the new plot.
            drFound = dtPlots.Select("Created > '" & dtPlotSelect.ToString & "'")
            If drFound.Length > 0 Then
                ' Check each row created after dtPlotSelect and keep the latest Created
                Dim nextPlot As Date = drFound(0)("Created")
                For X = 0 To drFound.Length - 1
                    If nextPlot < drFound(X)("Created") Then
                        nextPlot = drFound(X)("Created")
                    End If
                Next
                dtPlotSelect = nextPlot
                PlotsReset()
                txtTreesPlot.Text = txtPlotNotes.Text
                TreesReset()
            Else
                MsgBox("No plot found after current plot", , "New Plot")
                Exit Sub
            End If
        End If
    End Sub
#End Region

#Region "Reporting"
    ' ReportExtract and generation of report list
    Private Sub Reporting()
        Dim sErr As String
        Dim x As Integer
        Dim slist As New SortedList

        If Not IsDate(dtLOSelect) Then Exit Sub
        ' If the extract fails, the menus and the report list are left untouched.
        If Not oIO.ReportExtract() Then Exit Sub
        ' Hide menu items to prevent change during reporting process
        itmScreens.Visible = False
        itmSave.Visible = False
        itmCancel.Visible = False
        itmReset.Visible = False
        itmDelete.Visible = False
        ' Cleared before the selection save, so the pending-change prompt is not shown while on
        ' the reports.
        bChange = False
        sErr = oIO.CurrentSelectionSave(dtLOSelect, dtPropSelect, dtStandSelect, dtPlotSelect, dtTreeSelect)
        ' A failed selection save is reported but does not stop the report list from loading.
        If Len(Trim(sErr)) > 0 Then
            MsgBox(sErr, MsgBoxStyle.Critical, "Change Notification")
        End If

        ' Extract list of reports 
        slist = oIO.ReportList
        cmbReports.Items.Clear()
        ' SortedList keys come in sorted order. With the timber box checked, only names containing
        ' "timber" (any case) are listed, otherwise only the rest. If nothing matches, the combo
        ' stays empty with no selection.
        For x = 0 To slist.Count - 1
            If chkPropTimber.Checked = True Then
                If InStr(CType(slist.GetKey(x), String), "timber", CompareMethod.Text) > 0 Then
                    cmbReports.Items.Add(slist.GetKey(x))
                    ' Set on every add, so it always points at the first listed report.
                    cmbReports.SelectedIndex = 0
                End If
            Else
                If InStr(CType(slist.GetKey(x), String), "timber", CompareMethod.Text) = 0 Then
                    cmbReports.Items.Add(slist.GetKey(x))
                    cmbReports.SelectedIndex = 0
                End If
            End If
        Next
    End Sub
    Private Sub btnReports_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReports.Click
        'waste more space so the label can show in between the report and command button
        vwrReports.Visible = False
        lblRptWaiting.Visible = True
        cmbReports.Visible = False
        lblReports.Visible = False
        btnReports.Visible = False
        ' With no report chosen, the viewer stays hidden and the controls come back.
        If Len(cmbReports.Text) > 0 Then
            'send the chosen report to the report
            vwrReports.ReportSource = oIO.ReportSelect(cmbReports.Text)
            vwrReports.RefreshReport()
            vwrReports.Zoom(1)
            vwrReports.Visible = True
        End If
        btnReports.Visible = True
        lblRptWaiting.Visible = False
        cmbReports.Visible = True
        lblReports.Visible = True
    End Sub
    Private Sub itmScrnReports_Click(ByVal sender As Object, ByVal e As EventArgs) Handles itmScrnReports.Click
        If tabMain.Tabs("Report").Enabled = True Then tabMain.Tabs("Report").Selected = True
    End Sub
#End Region

End Class
