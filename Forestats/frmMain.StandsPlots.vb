' Drives the Stand and Plot tabs of the main form and prepares the Tree tab. Clicking a grid row
' sets dtStandSelect or dtPlotSelect from that row's Created date, and the Reset routines reload
' the fields and tables through oIO for that date. The Created text-box handlers then clear the
' lower screens and disable their tabs when the selection changes. StandSaveRtn and PlotSaveRtn
' validate the inputs, write them into a row of dtStands or dtPlots, pass that row to oIO and
' return a message text. The edit handlers set the shared bChange flag, and each load routine
' clears it last so that its own field updates do not count as edits.
Option Strict Off
Option Explicit On

Imports System.Convert
Imports Infragistics.Win

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Returns a validation message, the runtime error's description, or whatever oIO.StandsSave
	''' returns for the row. The text boxes are trimmed in place first, so the user sees the trimmed
	''' values even when validation fails.
	''' </summary>
	Private Function StandSaveRtn() As String

		On Error GoTo ErrHandler

		Dim iPracticeID As Integer
		Dim Row As DataRow
		Dim Rows() As DataRow

		txtStandDesc.Text = Trim(txtStandDesc.Text)
		txtStandGPS.Text = Trim(txtStandGPS.Text)
		txtStandAcreage.Text = Trim(txtStandAcreage.Text)
		txtStandName.Text = Trim(txtStandName.Text)

		' Acreage is required and must pass IsNumeric, because it is later stored through CDec.
		If Len(txtStandAcreage.Text) = 0 Then
			StandSaveRtn = "Acreage must be entered"
			Exit Function
		ElseIf Not IsNumeric(txtStandAcreage.Text) Then
			StandSaveRtn = "Acreage must be numeric"
			Exit Function
		End If

		txtStandYear.Text = Trim(txtStandYear.Text)
		If Len(txtStandYear.Text) > 0 Then
			' Not binds looser than =, so this reads as (Not (Len = 4)) Or (IsNumeric = 0); "1998"
			' passes, "98" fails on length and "19a8" fails on IsNumeric.
			If Not Len(txtStandYear.Text) = 4 Or IsNumeric(txtStandYear.Text) = 0 Then
				StandSaveRtn = "Year must be 4-digit and numeric"
				Exit Function
			End If
		End If

		If Len(txtStandYear.Text) > 0 Then
			' Index 0 is the blank entry that PopulatePractices puts first, so a year with no
			' practice chosen is rejected.
			If cmbPractice.SelectedIndex = 0 Then
				StandSaveRtn = "Practice needs to be entered when year entered"
				Exit Function
			End If
		End If

		iPracticeID = 0

		' Mono's DataGrid locks for good when its bound table gets a first row; the reset binds it again.
		If dtStands.Rows.Count = 0 Then grdStands.DataSource = Nothing
		' A date in txtStandCreated means an existing stand is shown, so its row is looked up by
		' the Created text; otherwise a new row is built in the Else branch.
		If IsDate(txtStandCreated.Text) Then

			Rows = dtStands.Select("Created = '" & txtStandCreated.Text & "'")

			' When the date text matches no row, a fresh row is built instead, with the fixed
			' Created value and the current property date, just as in the Else branch.
			If Rows.Length > 0 Then
				Row = Rows(0)
				Row.BeginEdit()
			Else
				Row = dtStands.NewRow
				Row("Created") = #1/1/1900#
				Row("Property") = dtPropSelect
			End If

			Row("Description") = txtStandDesc.Text
			Row("GPS") = txtStandGPS.Text
			Row("Acreage") = CDec(txtStandAcreage.Text)
			' Formatting to a short date string and converting back drops the time of day from the
			' picker value.
			Row("ReadingDate") = CDate(calStandReadingDate.Value.ToShortDateString)
			' CInt raises an error on text that is not numeric, and the handler at ErrHandler
			' returns that error's message. Prism factor and slope are saved even for logs, when
			' these combos are hidden.
			Row("PrismFactor") = CInt(cmbPrismFactor.Text)
			Row("Slope") = CInt(cmbSlope.Text)
			Row("LastUpdate") = Now
			Row("Name") = txtStandName.Text

			' PopulateStandingTree puts "Standing Tree" at index 0 and "Log" at index 1, so only
			' index 0 stores True.
			If cmbStandingTree.SelectedIndex = 0 Then
				Row("StandingTree") = True
			Else
				Row("StandingTree") = False
			End If

			' iPracticeID stays 0 when the practice combo shows only the blank entry.
			If Len(Trim(cmbPractice.Text)) > 0 Then iPracticeID = oIO.PracticesReadByPractice(cmbPractice.Text)
			Row("PracticeID") = iPracticeID
			Row("PracticeYear") = txtStandYear.Text

			' AcceptChanges ends the edit begun above and marks the existing row Unchanged; a new
			' row is added to the table so that the grid shows it.
			If Rows.Length > 0 Then
				Row.AcceptChanges()
			Else
				dtStands.Rows.Add(Row)
			End If

		Else

			Row = dtStands.NewRow


			Row("Description") = txtStandDesc.Text
			Row("GPS") = txtStandGPS.Text
			Row("Acreage") = CDec(txtStandAcreage.Text)
			Row("ReadingDate") = CDate(calStandReadingDate.Value.ToShortDateString)
			Row("PrismFactor") = CInt(cmbPrismFactor.Text)
			Row("Slope") = CInt(cmbSlope.Text)
			Row("Property") = dtPropSelect
			Row("Created") = #1/1/1900#
			Row("LastUpdate") = Now
			Row("Name") = txtStandName.Text

			If cmbStandingTree.SelectedIndex = 0 Then
				Row("StandingTree") = True
			Else
				Row("StandingTree") = False
			End If

			If Len(Trim(cmbPractice.Text)) > 0 Then iPracticeID = oIO.PracticesReadByPractice(cmbPractice.Text)
			Row("PracticeID") = iPracticeID
			Row("PracticeYear") = txtStandYear.Text

			dtStands.Rows.Add(Row)

		End If

		' Both branches leave Row pointing at the row just filled, and that row is what gets
		' persisted.
		StandSaveRtn = oIO.StandsSave(Row)

		Exit Function

ErrHandler:
		StandSaveRtn = Err.Description

	End Function
	''' <summary>
	''' Runs on both click and current-cell change. The guard keeps it from reading a cell when the
	''' grid shows no rows.
	''' </summary>
	Private Sub SelectedStand()

		Dim iIndex As Integer

		If grdStands.VisibleRowCount = 0 Then
			Exit Sub
		End If

		iIndex = grdStands.CurrentRowIndex
		' Column 7 of the stands grid holds the Created date that identifies the stand.
		dtStandSelect = CDate(grdStands.Item(iIndex, 7))

		grdStands.Select(iIndex)

		StandReset()

		' StandReset fills the text boxes, whose TextChanged handlers set bChange, so the flag is
		' cleared after it.
		bChange = False

	End Sub
	Private Sub StandDelete()

		Dim iResponse As Integer
		Dim sResult As String

		' A row whose Created text is not a date, or is at or before the fixed value that new rows
		' get, has not been saved and so cannot be deleted.
		If Not IsDate(txtStandCreated.Text) Then
			MsgBox("Must select a row before it can be deleted", MsgBoxStyle.OkOnly, "Delete Notification")
			Exit Sub
		Else
			If CDate(txtStandCreated.Text) <= #1/1/1900# Then
				MsgBox("Must select a row before it can be deleted", MsgBoxStyle.OkOnly, "Delete Notification")
				Exit Sub
			End If
		End If

		iResponse = MsgBox("Do you wish delete all information related to this record?", MsgBoxStyle.YesNo, "Delete Notification")

		If iResponse = MsgBoxResult.No Then
			Exit Sub
		End If

		sResult = oIO.StandsDelete(dtStandSelect)
		' An empty result means the delete succeeded; the selection is then cleared and the stand
		' grid and fields are rebuilt.
		If Len(sResult) = 0 Then
			dtStandSelect = #1/1/1900#
			StandsReset()
			StandInitial()
		Else
			MsgBox(sResult, MsgBoxStyle.Critical, "Change Notification")
		End If

	End Sub

	Private Sub calStandReadingDate_ValueChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles calStandReadingDate.ValueChanged
		bChange = True
	End Sub
	Private Sub cmbSlope_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbSlope.KeyPress
		cmbKeyPress(eventSender, eventArgs)
	End Sub

	Private Sub cmbSlope_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbSlope.TextChanged
		cmbTextChanged(eventSender)
	End Sub

	Private Sub cmbPrismFactor_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbPrismFactor.KeyPress
		cmbKeyPress(eventSender, eventArgs)
	End Sub

	Private Sub cmbPrismFactor_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPrismFactor.TextChanged
		cmbTextChanged(eventSender)
	End Sub

	Private Sub cmbPractice_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPractice.SelectedIndexChanged
		bChange = True
	End Sub
	Private Sub cmbPractice_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPractice.TextChanged
		cmbTextChanged(eventSender)
	End Sub

	Private Sub cmbPractice_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbPractice.KeyPress
		cmbKeyPress(eventSender, eventArgs)
	End Sub


	Private Sub txtStandAcreage_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtStandAcreage.TextChanged
		bChange = True
	End Sub

	Private Sub cmbPrismFactor_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPrismFactor.SelectedIndexChanged
		bChange = True
	End Sub
	Private Sub cmbSlope_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbSlope.SelectedIndexChanged
		bChange = True
	End Sub

	Private Sub txtStandGPS_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtStandGPS.TextChanged
		bChange = True
	End Sub

	Private Sub txtStandDesc_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtStandDesc.TextChanged
		bChange = True
	End Sub

	''' <summary>
	''' Fills the combo with the keys of the SortedList from oIO, so the entries appear in key
	''' order, and selects the first one.
	''' </summary>
	Private Sub PopulatePrismFactor()

		Dim i As Integer
		Dim slLookup As New SortedList

		slLookup = oIO.PrismsList


		cmbPrismFactor.Items.Clear()

		For i = 0 To slLookup.Count - 1
			cmbPrismFactor.Items.Add(slLookup.GetKey(i))
		Next i

		cmbPrismFactor.SelectedIndex = 0

	End Sub
	Private Sub PopulateSlope()

		Dim i As Integer
		Dim slLookup As New SortedList

		slLookup = oIO.SlopesList

		cmbSlope.Items.Clear()

		For i = 0 To slLookup.Count - 1
			cmbSlope.Items.Add(slLookup.GetKey(i))
		Next i

		cmbSlope.SelectedIndex = 0

	End Sub
	''' <summary>
	''' A single-space item is added first so that index 0 stands for no practice; StandSaveRtn
	''' relies on this.
	''' </summary>
	Private Sub PopulatePractices()

		Dim dt As New DataTable
		Dim iIndex As Integer = 0
		Dim dr As DataRow

		dt = oIO.PracticesRead

		cmbPractice.Items.Clear()
		cmbPractice.Items.Add(" ")
		For Each dr In dt.Rows
			cmbPractice.Items.Add(dr("Practice"))
		Next

		cmbPractice.SelectedIndex = 0


	End Sub
	Private Sub PopulateStandingTree()

		cmbStandingTree.Items.Clear()
		cmbStandingTree.Items.Add("Standing Tree")
		cmbStandingTree.Items.Add("Log")

		cmbStandingTree.SelectedIndex = 0

	End Sub

	Private Sub grdStands_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles grdStands.Click
		SelectedStand()
	End Sub
	Private Sub grdStands_CurrentCellChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles grdStands.CurrentCellChanged
		SelectedStand()
	End Sub

	Private Sub btnStandProp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnStandProp.Click
		' Navigation only happens when the target tab is enabled; the tabs are disabled elsewhere
		' until a parent record is selected.
		If tabMain.Tabs("Property").Enabled Then tabMain.Tabs("Property").Selected = True
	End Sub
	Private Sub btnStandPlot_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnStandPlot.Click
		If tabMain.Tabs("Plot").Enabled Then tabMain.Tabs("Plot").Selected = True
	End Sub
	''' <summary>
	''' Clears the plot and tree screens when either the current or the previous stand date is the
	''' fixed unsaved value, or when the two differ. dtStandSelectPrev is updated on every call, so
	''' the next change is compared with this one.
	''' </summary>
	Private Sub txtStandCreated_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtStandCreated.TextChanged

		Dim bFlag As Boolean = False

		If dtStandSelect = #1/1/1900# Or dtStandSelectPrev = #1/1/1900# Then bFlag = True
		If Not dtStandSelect = dtStandSelectPrev Then bFlag = True

		If bFlag Then
			PlotInitial()
			TreeInitial()
			' The Plot tab is disabled only when no saved stand is shown, while the Tree tab is
			' always disabled here because no plot is selected yet.
			If Not IsDate(txtStandCreated.Text) Then tabMain.Tabs("Plot").Enabled = False
			tabMain.Tabs("Tree").Enabled = False
		End If

		dtStandSelectPrev = dtStandSelect

	End Sub
	Private Sub cmbStandingTree_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbStandingTree.SelectedIndexChanged

		bChange = True

		' Prism factor and slope apply only to standing trees, so their labels and combos are
		' hidden for logs.
		If cmbStandingTree.SelectedIndex = 0 Then
			lblStandPrismFactor.Visible = True
			cmbPrismFactor.Visible = True
			lblStandSlope.Visible = True
			cmbSlope.Visible = True

		Else
			lblStandPrismFactor.Visible = False
			cmbPrismFactor.Visible = False
			lblStandSlope.Visible = False
			cmbSlope.Visible = False

		End If
	End Sub

	Private Sub cmbStandingTree_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbStandingTree.KeyPress
		cmbKeyPress(eventSender, eventArgs)
	End Sub

	Private Sub cmbStandingTree_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbStandingTree.TextChanged
		cmbTextChanged(eventSender)
	End Sub

	Private Sub txtStandName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtStandName.TextChanged
		bChange = True
	End Sub

	''' <summary>
	''' Reloads the plots of the selected stand into grdPlots and reselects the plot in dtPlotSelect
	''' if it is still listed. It then shows or hides the plot detail controls and the tree grid,
	''' depending on whether a saved plot ends up in txtPlotCreated.
	''' </summary>
	Private Sub PlotsReset()

		On Error GoTo ErrHandler

		' 8/14/04 - Added code to make all menu screens invisible, as children screens opened from other parts of program
		'           can allow another screen type (stand, plot, tree) to be invisible for given program part

		itmScreens.Visible = False
		itmCancel.Visible = False
		itmDelete.Visible = False
		itmSave.Visible = True
		itmReset.Visible = True

		grdPlots.ReadOnly = True

		' dtPlots is replaced with a fresh read, so any row added locally by PlotSaveRtn is
		' dropped in favour of the stored data.
		dtPlots = oIO.PlotsRead(dtStandSelect)
		GridDataSource(grdPlots, dtPlots)
		PlotsSetGrid()

		If dtPlots.Rows.Count = 0 Then
			PlotInitial()
			grdPlots.Visible = False
		Else
			' Shown before a row is selected: Mono's DataGrid cannot hide an edit box opened while it is hidden.
			grdPlots.Visible = True
			Dim iIndex As Integer = grdPlots.CurrentRowIndex
			grdPlots.UnSelect(iIndex)
			If IsDate(dtPlotSelect) Then
				For iIndex = 0 To dtPlots.Rows.Count - 1
					' Column 2 of the plots grid holds each plot's Created date and is compared
					' with the remembered selection.
					If dtPlotSelect = grdPlots.Item(iIndex, 2) Then
						grdPlots.CurrentRowIndex = iIndex
						grdPlots.Select(iIndex)
						PlotReset()
						Exit For
					End If
				Next
			Else
				PlotInitial()
			End If
		End If


		' txtPlotCreated holds a date only when PlotReset has loaded a plot above, so this decides
		' between the plot-detail layout and the empty layout.
		If IsDate(txtPlotCreated.Text) Then
			PlotTrees()
			lblPlotCreated.Visible = True
			txtPlotCreated.Visible = True
			lblPlotLastUpdate.Visible = True
			txtPlotLastUpdate.Visible = True
			itmDelete.Visible = True
			itmCancel.Visible = True
			btnPlotTree.Visible = True
		Else
			grdTrees.Visible = False
			lblPlotCreated.Visible = False
			txtPlotCreated.Visible = False
			lblPlotLastUpdate.Visible = False
			txtPlotLastUpdate.Visible = False
			itmDelete.Visible = False
			itmCancel.Visible = False
			btnPlotTree.Visible = False
		End If

		' Focus goes to the notes box, the only editable plot field.
		txtPlotNotes.Select()

		bChange = False

		Exit Sub

ErrHandler:
		MsgBox("Error: " & Err.Description)

	End Sub
	''' <summary>
	''' Builds a table style mapped to the grid's DataMember and gives it no column styles, so the
	''' columns come from the bound table. Columns 1 to 3 get zero width, and column 0 takes the
	''' whole grid width.
	''' </summary>
	Private Sub PlotsSetGrid()

		Dim tsLookup As DataGridTableStyle
        Dim iWide As Integer

		tsLookup = New DataGridTableStyle
		tsLookup.MappingName = grdPlots.DataMember

		grdPlots.TableStyles.Clear()
		grdPlots.TableStyles.Add(tsLookup)

		grdPlots.TableStyles(0).GridColumnStyles(3).Width = 0
		grdPlots.TableStyles(0).GridColumnStyles(2).Width = 0
		grdPlots.TableStyles(0).GridColumnStyles(1).Width = 0

		iWide = grdPlots.Width
		grdPlots.TableStyles(0).GridColumnStyles(0).Width = iWide

	End Sub
	''' <summary>
	''' Loads the selected plot's notes and dates from a fresh read of dtPlots and enables the Tree
	''' tab when the plot is found. It then reads dtTrees for that plot and shows Delete and Cancel
	''' only for a saved plot.
	''' </summary>
	Private Sub PlotReset()

        Dim Row() As DataRow

		dtPlots = oIO.PlotsRead(dtStandSelect)

		If dtPlots.Rows.Count > 0 And IsDate(dtPlotSelect) And dtPlotSelect > #1/1/1900# Then
			' The filter compares Created with dtPlotSelect's default ToString text, so it matches
			' only when the column's text form agrees with that format.
			Row = dtPlots.Select("Created = '" & dtPlotSelect.ToString & "'")

			If Row.Length > 0 Then
				' Null notes become an empty box, because CStr on DBNull raises an error.
				If IsDBNull(Row(0)("Notes")) Then
					txtPlotNotes.Text = ""
				Else
					txtPlotNotes.Text = Trim(CStr(Row(0)("Notes")))
				End If
				txtPlotCreated.Text = CStr(Row(0)("Created"))
				txtPlotLastUpdate.Text = CStr(Row(0)("LastUpdate"))
				txtPlotCreated.Visible = True
				lblPlotCreated.Visible = True
				lblPlotLastUpdate.Visible = True
				txtPlotLastUpdate.Visible = True

				tabMain.Tabs("Tree").Enabled = True
				btnPlotTree.Visible = True
				grdTrees.Visible = True

			End If

		Else

			grdTrees.Visible = False

			txtPlotCreated.Visible = False
			lblPlotCreated.Visible = False
			lblPlotLastUpdate.Visible = False
			txtPlotLastUpdate.Visible = False

			tabMain.Tabs("Tree").Enabled = False

			btnPlotTree.Visible = False


		End If

		If IsDate(txtPlotCreated.Text) Then
			' dtPlotSelect is taken back from the text box, so it follows whatever the box shows
			' even if no row was found above.
			dtPlotSelect = CDate(txtPlotCreated.Text)
			dtTrees = oIO.TreesRead(dtPlotSelect)
			If CDate(txtPlotCreated.Text) > #1/1/1900# Then
				itmDelete.Visible = True
				itmCancel.Visible = True
			Else
				itmDelete.Visible = False
				itmCancel.Visible = False
			End If
		Else
			' Date.MinValue is 1/1/0001, not the 1/1/1900 marker, so this reads trees for a
			' plot date that no saved plot carries.
			dtTrees = oIO.TreesRead(Date.MinValue)
			itmDelete.Visible = False
			itmCancel.Visible = False
		End If
		bChange = False


	End Sub
	''' <summary>
	''' Clears and hides the plot detail fields. The Tree tab is disabled only when no plot is
	''' selected; otherwise its enabled state is left alone.
	''' </summary>
	Public Sub PlotInitial()

		If dtPlotSelect = #1/1/1900# Then
			tabMain.Tabs("Tree").Enabled = False
		End If

		btnPlotTree.Visible = False
		grdTrees.Visible = False

		txtPlotCreated.Text = ""
		txtPlotNotes.Text = ""
		txtPlotLastUpdate.Text = ""

		txtPlotCreated.Visible = False
		lblPlotCreated.Visible = False
		txtPlotLastUpdate.Visible = False
		lblPlotLastUpdate.Visible = False

		itmDelete.Visible = False
		itmCancel.Visible = False
		bChange = False

	End Sub
	''' <summary>
	''' Returns a validation message, the runtime error's description, or the result of
	''' oIO.PlotsSave. A plot needs only non-empty notes, and new plots are tied to the stand in
	''' dtStandSelect.
	''' </summary>
	Private Function PlotSaveRtn() As String


		On Error GoTo ErrHandler

		Dim Row As DataRow
		Dim Rows() As DataRow

		txtPlotNotes.Text = Trim(txtPlotNotes.Text)

		If Len(txtPlotNotes.Text) = 0 Then
			PlotSaveRtn = "Note must be entered"
			Exit Function
		End If

		' Mono's DataGrid locks for good when its bound table gets a first row; the reset binds it again.
		If dtPlots.Rows.Count = 0 Then grdPlots.DataSource = Nothing
		If IsDate(txtPlotCreated.Text) Then

			Rows = dtPlots.Select("Created = '" & txtPlotCreated.Text & "'")

			' An existing plot gets only its notes and LastUpdate changed, while Created and Stand
			' are kept.
			If Rows.Length > 0 Then
				Row = Rows(0)
				Row.BeginEdit()
			Else
				Row = dtPlots.NewRow
				Row("Created") = #1/1/1900#
				Row("Stand") = dtStandSelect
			End If

			Row("Notes") = txtPlotNotes.Text
			Row("LastUpdate") = Now


			If Rows.Length > 0 Then
				Row.AcceptChanges()
			Else
				dtPlots.Rows.Add(Row)
			End If

		Else

			Row = dtPlots.NewRow

			Row("Notes") = txtPlotNotes.Text
			Row("Stand") = dtStandSelect
			Row("Created") = #1/1/1900#
			Row("LastUpdate") = Now

			dtPlots.Rows.Add(Row)
		End If

		PlotSaveRtn = oIO.PlotsSave(Row)

		Exit Function

ErrHandler:
		PlotSaveRtn = Err.Description

	End Function
	''' <summary>
	''' Column 2 of the plots grid is the plot's Created date. PlotReset loads the plot's fields,
	''' and PlotTrees then binds its trees to grdTrees.
	''' </summary>
	Private Sub SelectedPlot()

		' 8/21/04 - Modified to populate dtTrees when user clicks on a plot record

		Dim iIndex As Integer

		If grdPlots.VisibleRowCount = 0 Then
			Exit Sub
		End If

		iIndex = grdPlots.CurrentRowIndex

		dtPlotSelect = CDate(grdPlots.Item(iIndex, 2))

		grdPlots.Select(iIndex)

		PlotReset()

		PlotTrees()

		bChange = False

	End Sub
	Private Sub PlotDelete()

		Dim iResponse As Integer
		Dim sResult As String

		' Same rule as StandDelete: a plot must show a saved Created date, one later than the
		' fixed value that new rows get, before it can be deleted.
		If Not IsDate(txtPlotCreated.Text) Then
			MsgBox("Must select a row before it can be deleted", MsgBoxStyle.OkOnly, "Delete Notification")
			Exit Sub
		Else
			If CDate(txtPlotCreated.Text) <= #1/1/1900# Then
				MsgBox("Must select a row before it can be deleted", MsgBoxStyle.OkOnly, "Delete Notification")
				Exit Sub
			End If
		End If

		iResponse = MsgBox("Do you wish delete all information related to this record?", MsgBoxStyle.YesNo, "Delete Notification")

		If iResponse = MsgBoxResult.No Then
			Exit Sub
		End If

		sResult = oIO.PlotsDelete(dtPlotSelect)
		' On success the grid is reloaded with no plot selected, and the plot fields are cleared.
		If Len(sResult) = 0 Then
			dtPlotSelect = #1/1/1900#
			PlotsReset()
			PlotInitial()
		Else
			MsgBox(sResult, MsgBoxStyle.Critical, "Change Notification")
		End If

	End Sub

	Private Sub txtPlotNotes_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPlotNotes.TextChanged
		bChange = True
	End Sub

	''' <summary>
	''' Binds grdTrees directly to the freshly read dtTrees for the selected plot, in read-only
	''' mode, and then sizes its columns.
	''' </summary>
	Private Sub PlotTrees()

		' 8/21/04 - This routine reads ForeStats table Trees and populates dtTrees to be
		'           shared between Plots and Trees screens

		grdTrees.ReadOnly = True
		dtTrees = oIO.TreesRead(dtPlotSelect)
		grdTrees.DataSource = dtTrees
		PlotTreesSetGrid()

	End Sub
	Private Sub PlotTreesSetGrid()

		Dim tsLookup As DataGridTableStyle
		Dim iWide As Integer

		tsLookup = New DataGridTableStyle
		tsLookup.MappingName = grdTrees.DataMember

		grdTrees.TableStyles.Clear()
		grdTrees.TableStyles.Add(tsLookup)


		' Plot field because of plot
		grdTrees.TableStyles(0).GridColumnStyles.Item(10).Width = 0

		' Plot field's because of plot
		grdTrees.TableStyles(0).GridColumnStyles.Item(9).Width = 0
		grdTrees.TableStyles(0).GridColumnStyles.Item(8).Width = 0

		' Plot field's because of plot
		grdTrees.TableStyles(0).GridColumnStyles.Item(7).Width = 0

		' Forestats id's
		iWide = grdTrees.Width
		' CInt rounds the quotient, so a 700-pixel grid gives 100 per column and a 703-pixel grid
		' gives 100 as well (100.43 rounded).
		iWide = CInt(iWide / 7)
		grdTrees.TableStyles(0).GridColumnStyles.Item(6).Width = iWide
		grdTrees.TableStyles(0).GridColumnStyles.Item(5).Width = iWide
		grdTrees.TableStyles(0).GridColumnStyles.Item(4).Width = iWide
		grdTrees.TableStyles(0).GridColumnStyles.Item(3).Width = iWide
		grdTrees.TableStyles(0).GridColumnStyles.Item(2).Width = iWide
		grdTrees.TableStyles(0).GridColumnStyles.Item(1).Width = iWide
		grdTrees.TableStyles(0).GridColumnStyles.Item(0).Width = iWide

	End Sub
	Private Sub btnPlotStand_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnPlotStand.Click
		If tabMain.Tabs("Stand").Enabled Then tabMain.Tabs("Stand").Selected = True
	End Sub
	Private Sub btnPlotTree_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnPlotTree.Click
		If tabMain.Tabs("Tree").Enabled Then tabMain.Tabs("Tree").Selected = True
	End Sub
	Private Sub grdPlots_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles grdPlots.Click
		SelectedPlot()
	End Sub

	Private Sub grdPlots_CurrentCellChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles grdPlots.CurrentCellChanged
		SelectedPlot()
	End Sub

	''' <summary>
	''' Mirrors txtStandCreated_TextChanged one level down: when the plot selection changes or
	''' involves the unsaved value, the tree screen is reset, and the Tree tab is disabled when no
	''' saved plot is shown.
	''' </summary>
	Private Sub txtPlotCreated_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPlotCreated.TextChanged

		Dim bFlag As Boolean = False

		If dtPlotSelect = #1/1/1900# Or dtPlotSelectPrev = #1/1/1900# Then bFlag = True
		If Not dtPlotSelect = dtPlotSelectPrev Then bFlag = True

		If bFlag Then
			TreeInitial()
			If Not IsDate(txtPlotCreated.Text) Then tabMain.Tabs("Tree").Enabled = False
		End If

		dtPlotSelectPrev = dtPlotSelect

	End Sub
	''' <summary>
	''' Restores the menu items and the fixed label positions of the tree screen header. The plot
	''' navigation buttons are shown only when chkPropTimber is unchecked.
	''' </summary>
	Private Sub TreeInitial()

		itmScreens.Visible = False
		itmSave.Visible = True
		itmReset.Visible = True
		itmDelete.Visible = False
		itmCancel.Visible = False

		lblTreeSpecie.Location = New System.Drawing.Point(192, 63)
		lblTreeDBH.Location = New System.Drawing.Point(304, 55)
		lblTreeDiameter.Location = New System.Drawing.Point(296, 71)
		lblTreeHeight.Location = New System.Drawing.Point(360, 55)
		lblTreeLength.Location = New System.Drawing.Point(360, 71)
		lblTreeClass.Location = New System.Drawing.Point(432, 63)
		lblTreequantity.Location = New System.Drawing.Point(504, 47)
		lblTreeTenYear.Location = New System.Drawing.Point(576, 55)

		If chkPropTimber.Checked Then
			btnTreeNextPlot.Visible = False
			btnTreePrevPlot.Visible = False
			btnTreeNewPlot.Visible = False
		Else
			btnTreeNextPlot.Visible = True
			btnTreePrevPlot.Visible = True
			btnTreeNewPlot.Visible = True
		End If


	End Sub
	Private Sub TreeReset()

		Dim iIndex As Integer

		If pnlTrees.Controls.Count > 0 Then
			' Controls are removed from the last index down, so each removal leaves the indexes
			' still to be visited unchanged.
			For iIndex = pnlTrees.Controls.Count - 1 To 0 Step -1
				pnlTrees.Controls.Remove(pnlTrees.Controls(iIndex))
			Next

		End If

		' The layout counters are set back to their starting values once the panel is empty.
		iYLoc = 8
		iTabIndex = 5
		iRow = 0

	End Sub
	''' <summary>
	''' Rebuilds the tree panel for the selected plot: it clears the panel, fills it from dtTrees
	''' when that plot has trees, and then calls TreesAddColumn.
	''' </summary>
	Private Sub TreesReset()

		itmDelete.Visible = False
		itmCancel.Visible = False

		TreeInitial()
		TreeReset()

		dtTrees = oIO.TreesRead(dtPlotSelect)

		If dtTrees.Rows.Count > 0 Then
			TreesPopulate()
		End If

		TreesAddColumn()

		' Selects the control at index iRow * 9 - 9; with iRow at 3 this is index 18. This relies
		' on the calls above having raised iRow above zero.
		pnlTrees.Controls(iRow * 9 - 9).Select()
		bChange = False


	End Sub

End Class
