' Maintains a table of species, each with a code, a description and a taper factor chosen from 1
' to 100, through a grid and an edit panel. Loading reads every row through MainIO into dtSpecies,
' which the grid shows. Clicking a row copies it into the panel and remembers its code in
' sCodeSelected. Saving validates the panel, adds or updates the in-memory row and passes it with
' the old code to MainIO. On success everything is reloaded; on failure the row is rolled back.
' Every edit sets bChange, and each navigation action offers to save first.
Option Strict Off
Option Explicit On
Public Class frmSpecies
	Inherits System.Windows.Forms.Form
	Private dtSpecies As New DataTable
	Private drSpecies As DataRow
	Private oIO As New MainIO
	''' <summary>
	''' Set by every TextChanged and SelectedIndexChanged handler, so any method that fills the
	''' panel must clear it afterwards.
	''' </summary>
	Private bChange As Boolean
	''' <summary>
	''' Empty means the panel holds a new record. Otherwise it is the code of the row being edited,
	''' as loaded, which is what save and delete send to MainIO.
	''' </summary>
	Private sCodeSelected As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

	Private Sub frmSpecies_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		SpeciesReset()
	End Sub
	''' <summary>
	''' The fields are filled before bChange is cleared at the end, because filling them raises the
	''' change handlers that set it.
	''' </summary>
	Private Sub SpeciesReset()
		sCodeSelected = ""
		txtCode.Text = ""
		txtDescription.Text = ""
		PopulateTaperFactor()
		dtSpecies = oIO.SpeciesRead()
		grdSpecies.DataSource = dtSpecies
		txtCode.Select()
		itmDelete.Visible = False
		itmCancel.Visible = False
		bChange = False
	End Sub
	Private Sub CallCloseForm()
		Me.Close()
	End Sub

	Private Sub grdSpecies_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSpecies.CurrentCellChanged
		SelectSpecies()
	End Sub
	Private Sub PopulateTaperFactor()
		Dim iCount As Integer
		cmbTaperFactor.Items.Clear()
		' Items are "1" to "100", so a factor's index is its value minus one; Trim drops the
		' leading space that Str gives positive numbers.
		For iCount = 1 To 100
			cmbTaperFactor.Items.Add(Trim(Str(iCount)))
		Next iCount
		' Index 77 shows "78", the default used whenever no stored factor applies.
		cmbTaperFactor.SelectedIndex = 77
	End Sub
	''' <summary>
	''' Returns an empty string on success, or the first problem found, checking description, then
	''' code, then taper factor.
	''' </summary>
	Public Function SpeciesSaveRtn() As String
		Dim drFind() As DataRow
		Dim bAdd As Boolean
		Dim sRtn As String
		Dim oOldValues() As Object = Nothing
		txtCode.Text = UCase(Trim(txtCode.Text))
		txtDescription.Text = Trim(txtDescription.Text)
		If Len(txtDescription.Text) = 0 Then
			sRtn = "Description must be entered"
		ElseIf Len(txtCode.Text) = 0 Then
			sRtn = "Code must be entered"
			' The taper factor box takes typing, and the table holds only whole numbers.
		ElseIf Not IsNumeric(cmbTaperFactor.Text) Then
			sRtn = "Taper factor must be entered"
		Else
			' Runs whenever the code differs from the loaded one, ignoring case, including for a
			' new record where sCodeSelected is empty. Renaming to a code another row already has
			' is refused here.
			If StrComp(sCodeSelected, txtCode.Text, CompareMethod.Text) <> 0 Then
				drFind = dtSpecies.Select("Code = '" & Replace(txtCode.Text, "'", "''") & "'")
				If drFind.Length > 0 Then
					sRtn = "Code already present"
					GoTo EventExitSub
				End If
			End If
			If Len(Trim(sCodeSelected)) = 0 Then
				drFind = dtSpecies.Select("Code = '" & Replace(txtCode.Text, "'", "''") & "'")
				If drFind.Length = 0 Then
					bAdd = True
				Else
					bAdd = False
				End If
			Else
				drFind = dtSpecies.Select("Code = '" & Replace(sCodeSelected, "'", "''") & "'")
				If drFind.Length = 0 Then
					bAdd = True
				Else
					bAdd = False
				End If
			End If
			If bAdd Then
				drSpecies = dtSpecies.NewRow
				drSpecies("Code") = txtCode.Text
				drSpecies("Description") = txtDescription.Text
				drSpecies("TaperFactor") = cmbTaperFactor.Text
				' Mono's DataGrid locks for good when its bound table gets a first row; the reset binds it again.
				If dtSpecies.Rows.Count = 0 Then grdSpecies.DataSource = Nothing
				dtSpecies.Rows.Add(drSpecies)
			Else
				drSpecies = drFind(0)
				' Snapshot of the row before editing, restored below if the save fails.
				oOldValues = drSpecies.ItemArray
				drSpecies.BeginEdit()
				drSpecies("Code") = txtCode.Text
				drSpecies("Description") = txtDescription.Text
				drSpecies("TaperFactor") = cmbTaperFactor.Text
				drSpecies.AcceptChanges()
			End If
			' The old code goes with the row, so the stored record can be found even when its code
			' was renamed.
			sRtn = oIO.SpeciesSave(sCodeSelected, drSpecies)
			If Len(sRtn) = 0 Then
				' A successful save reloads the table from storage and clears the panel, so
				' drSpecies no longer belongs to the bound table.
				SpeciesReset()
			ElseIf bAdd Then
				' A failed save leaves the table as it was, so a retry is not taken for a duplicate.
				dtSpecies.Rows.Remove(drSpecies)
			Else
				drSpecies.ItemArray = oOldValues
				drSpecies.AcceptChanges()
			End If
		End If
EventExitSub:
		SpeciesSaveRtn = sRtn
	End Function
	''' <summary>
	''' Loads the grid's current row into the panel, first offering to save pending edits. If that
	''' save fails, the panel keeps its edits and the click is ignored.
	''' </summary>
	Sub SelectSpecies()
		Dim drFind() As DataRow
		Dim iPos As Integer
		If grdSpecies.VisibleRowCount = 0 Then Exit Sub
		' The clicked row's code is read before a save reloads the grid.
		iPos = grdSpecies.CurrentRowIndex
		Dim oCode As Object = grdSpecies.Item(iPos, 0)
		If bChange Then
			iPos = MsgBox("Changes have been made.  Do you wish to save them before continuing?", MsgBoxStyle.YesNo, "Change Notification")
			If iPos = MsgBoxResult.Yes Then
				Dim sMsg As String
				sMsg = SpeciesSaveRtn()
				If Len(Trim(sMsg)) > 0 Then
					MsgBox(sMsg, MsgBoxStyle.Critical, "Change Notification")
					Exit Sub
				End If
			End If
		End If
		' Looked up again in the possibly reloaded table. If the code is gone, the panel returns
		' to new-record mode.
		drFind = dtSpecies.Select("Code = '" & Replace(oCode & "", "'", "''") & "'")
		If drFind.Length = 0 Then
			itmDelete.Visible = False
			itmCancel.Visible = False
			SpeciesReset()
		Else
			drSpecies = drFind(0)
			itmDelete.Visible = True
			itmCancel.Visible = True
			txtCode.Text = drSpecies("Code")
			sCodeSelected = txtCode.Text
			txtDescription.Text = drSpecies("Description")
			' For example, a stored 12 gives index 11, showing "12". A stored 0 or 150 falls
			' outside the items, so the default index 77 is used.
			iPos = drSpecies("TaperFactor")
			iPos = iPos - 1
			If iPos < 0 Or iPos >= cmbTaperFactor.Items.Count Then
				cmbTaperFactor.SelectedIndex = 77
			Else
				cmbTaperFactor.SelectedIndex = iPos
			End If
		End If
		txtCode.Select()
		' Cleared last because filling the fields above raised the change handlers.
		bChange = False
	End Sub
	Private Sub grdSpecies_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles grdSpecies.Click
		SelectSpecies()
	End Sub
	Private Sub txtCode_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCode.TextChanged
		bChange = True
	End Sub
	Private Sub txtDescription_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDescription.TextChanged
		bChange = True
	End Sub
	Private Sub cmbTaperFactor_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbTaperFactor.SelectedIndexChanged
		bChange = True
	End Sub
	Private Sub itmSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles itmSave.Click
		Dim sMsg As String
		sMsg = SpeciesSaveRtn()
		If Len(Trim(sMsg)) > 0 Then
			MsgBox(sMsg, MsgBoxStyle.Critical, "Change Notification")
			Exit Sub
		End If
	End Sub
	Private Sub itmCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles itmCancel.Click
		Dim iAnswer As Integer
		If bChange Then
			iAnswer = MsgBox("Changes have been made.  Do you wish to save them before continuing?", MsgBoxStyle.YesNo, "Change Notification")
			If iAnswer = MsgBoxResult.Yes Then
				Dim sMsg As String
				sMsg = SpeciesSaveRtn()
				If Len(Trim(sMsg)) > 0 Then
					MsgBox(sMsg, MsgBoxStyle.Critical, "Change Notification")
					Exit Sub
				End If
			End If
		End If
		SpeciesReset()
	End Sub
	Private Sub itmDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles itmDelete.Click
		Dim iAnswer As Integer
		Dim sMsg As String
		If Len(Trim(sCodeSelected)) = 0 Then
			MsgBox("Must select a row before it can be deleted", , "Delete Notification")
			Exit Sub
		End If
		iAnswer = MsgBox("Do you wish delete all information related to this record?", MsgBoxStyle.YesNo, "Delete Notification")
		If iAnswer = MsgBoxResult.No Then Exit Sub
		sMsg = oIO.SpeciesDelete(sCodeSelected)
		If Len(sMsg) = 0 Then
			sCodeSelected = ""
			SpeciesReset()
		Else
			MsgBox(sMsg, MsgBoxStyle.Critical, "Change Notification")
		End If
	End Sub
	Private Sub itmReset_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles itmReset.Click
		' With a row selected, bChange is cleared first so SelectSpecies reloads the grid's
		' current row without asking to save, discarding the edits.
		If Len(Trim(sCodeSelected)) = 0 Then
			SpeciesReset()
		Else
			bChange = False
			SelectSpecies()
		End If
	End Sub
	Private Sub itmClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles itmClose.Click
		Dim iAnswer As Integer
		If bChange Then
			iAnswer = MsgBox("Changes have been made.  Do you wish to save them before continuing?", MsgBoxStyle.YesNo, "Change Notification")
			If iAnswer = MsgBoxResult.Yes Then
				Dim sMsg As String
				sMsg = SpeciesSaveRtn()
				' When the save fails the form stays open with its edits.
				If Len(Trim(sMsg)) > 0 Then
					MsgBox(sMsg, MsgBoxStyle.Critical, "Change Notification")
					Exit Sub
				End If
			End If
		End If
		CallCloseForm()
	End Sub
	''' <summary>
	''' Autocompletes the combo against its items, using the text before the caret. It takes the
	''' first item whose prefix matches, ignoring case; if none matches, it removes the character
	''' just typed. For example, typing "9" after "10" gives "109", which no item starts with, so
	''' the text goes back to "10" with the caret at 2. Setting Text here raises TextChanged again.
	''' </summary>
	Private Sub cmbTextChanged(ByVal sender As Object)
		Dim cmbToProcess As ComboBox
		Dim bGotIt As Boolean
		Dim iPos1 As Integer
		Dim iPos2 As Integer
		Dim sText As String
		cmbToProcess = CType(sender, ComboBox)
		sText = cmbToProcess.Text
		iPos1 = cmbToProcess.SelectionStart
		' With the caret at the start there is no prefix to match.
		If iPos1 = 0 Then Exit Sub
		bGotIt = False
		For iPos2 = 0 To cmbToProcess.Items.Count - 1
			If UCase(Mid(cmbToProcess.Items(iPos2), 1, iPos1)) = UCase(Mid(sText, 1, iPos1)) Then
				cmbToProcess.Text = cmbToProcess.Items(iPos2)
				cmbToProcess.SelectionStart = iPos1
				bGotIt = True
				Exit For
			End If
		Next iPos2
		If Not bGotIt Then
			cmbToProcess.Text = Mid(sText, 1, iPos1 - 1) & Mid(sText, iPos1 + 1)
			cmbToProcess.SelectionStart = iPos1 - 1
		End If
	End Sub
	Private Sub cmbKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
		If Asc(e.KeyChar) = Keys.Back Then
			Dim cmbToProcess As ComboBox
			Dim iPos1 As Integer
			cmbToProcess = CType(sender, ComboBox)
			iPos1 = cmbToProcess.SelectionStart
			' Backspace with at most one character before the caret resets the combo to its first
			' item, "1", instead of leaving it empty.
			If iPos1 <= 1 Then cmbToProcess.SelectedIndex = 0
		End If
	End Sub
	Private Sub cmbTaperFactor_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbTaperFactor.KeyPress
		cmbKeyPress(eventSender, eventArgs)
	End Sub
	Private Sub cmbTaperFactor_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbTaperFactor.TextChanged
		cmbTextChanged(eventSender)
	End Sub
	Private Sub frmSpecies_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		' Runs however the form closes, including through itmClose after the save prompt.
		oIO.CloseConnection()
	End Sub
End Class
