''' <summary>
''' Maintains the list of tree classes: a grid shows the table read through oIO, and the text boxes,
''' deduction combo and timber check box edit one class at a time. Picking a grid row loads it into
''' the fields and keeps its ID in sClassSelected, which later tells TreeClassesSaveRtn whether to
''' add or update and tells the delete item which record to remove. Any edit sets bChange, and
''' selecting another row, cancelling or closing first offers to save through TreeClassesSaveRtn.
''' After a successful save or delete, TreeClassesReset reloads the table and clears the fields and
''' flags.
''' </summary>
Public Class frmTreeClasses
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Table returned by oIO.TreeClassesRead and bound to the grid; it is replaced on every reset.
    ''' </summary>
    Dim dtTreeClasses As New DataTable
    ''' <summary>
    ''' Row last loaded from the grid or built for a save; TreeClassesSaveRtn hands it to
    ''' oIO.TreeClassesSave.
    ''' </summary>
    Dim drTreeClasses As DataRow
    Dim oIO As New MainIO
    ''' <summary>
    ''' Set by any field's change handler and cleared after a reset or a row load, so the save
    ''' prompts appear only for real edits.
    ''' </summary>
    Dim bChange As Boolean
    ''' <summary>
    ''' ClassID of the row loaded into the fields, or empty when the fields describe a new class.
    ''' </summary>
    Dim sClassSelected As String
    
#Region " Windows Form Designer generated code "

    Private Sub frmTreeClasses_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Perform necessary functions at form load.
        Call TreeClassesReset()
    End Sub

    Private Sub TreeClassesReset()
        'Reset all of the variables
        txtClassID.Text = ""
        txtDescription.Text = ""
        ' Rebuilds the deduction list and puts it back at index 0, so a new class starts at 0
        ' percent.
        Call PopulateDeduction()
        chkTimber.Checked = False
        dtTreeClasses = oIO.TreeClassesRead()
        grdTreeClasses.DataSource = dtTreeClasses

        'Set the focus to the Class ID
        txtClassID.Select()

        'Reset the variables
        sClassSelected = ""
        itmDelete.Visible = False
        itmCancel.Visible = False
        ' Cleared last because the field assignments above fire the change handlers, which set the
        ' flag.
        bChange = False

    End Sub

    Private Sub PopulateDeduction()
        'Populate the deduction percentage combo box. Make sure the list is empty before starting.
        Dim nDeduction As Integer

        cmbDeduction.Items.Clear()

        ' Adds 101 items, "0" through "100", so each item's index equals its percentage;
        ' SelectTreeClass relies on this when it uses the stored percentage as SelectedIndex.
        For nDeduction = 0 To 100
            cmbDeduction.Items.Add(Trim(Str(nDeduction)))
        Next

        cmbDeduction.SelectedIndex = 0
    End Sub

    Private Sub CallCloseForm()
        Me.Close()
    End Sub

#End Region

    Private Sub grdTreeClasses_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdTreeClasses.CurrentCellChanged
        'Select the Tree class that the cell has been changed to.
        Call SelectTreeClass()
    End Sub

    Public Function TreeClassesSaveRtn() As String
        'Save the tree class
        Dim bTimber As Boolean
        Dim bAddMode As Boolean
        Dim drWork() As DataRow
        Dim nPos As Integer
        Dim sMsg As String
        Dim oOldValues() As Object = Nothing

        'Trim un-wanted blanks from the fields
        txtClassID.Text = Trim(UCase(txtClassID.Text))
        ' Quotes are stripped so the ID can be placed inside the quoted filter strings built for
        ' DataTable.Select below.
        txtClassID.Text = Replace(txtClassID.Text, Chr(34), "")
        txtClassID.Text = Replace(txtClassID.Text, "'", "")
        txtDescription.Text = Trim(txtDescription.Text)

        'Check the entry fields for data integrity.
        If Len(txtClassID.Text) = 0 Then
            Return("Class ID must be entered")
        End If

        ' Only purely numeric IDs are range-checked: "0" is refused, while "ABC" skips this check.
        If IsNumeric(txtClassID.Text) Then
            If CInt(txtClassID.Text) < 1 Then
                Return("ClassID must be greater than zero")
            End If
        End If

        nPos = InStr(txtClassID.Text, ";")
        If nPos > 0 Then
            Return("ClassID cannot have a semicolon within it")
        End If

        nPos = InStr(txtClassID.Text, ":")
        If nPos > 0 Then
            Return("ClassID cannot have a colon within it")
        End If

        If Len(txtDescription.Text) = 0 Then
            Return("Description must be entered")
        End If

        ' The duplicate search is skipped only when the ID is unchanged from the loaded row.
        ' Example: editing "OAK" and keeping "OAK" passes, but renaming it to an existing "PINE"
        ' returns "Class already present".
        If StrComp(sClassSelected, txtClassID.Text, CompareMethod.Text) <> 0 Then
            drWork = dtTreeClasses.Select("ClassID = '" & Replace(txtClassID.Text, "'", "''") & "'")
            If drWork.Length > 0 Then
                Return("Class already present")
            End If
        End If

        'determine the appropriate value for timber
        If chkTimber.Checked = True Then
            bTimber = True
        Else
            bTimber = False
        End If

        'Set the new records values - Add.
        If Len(sClassSelected) = 0 Then
            drWork = dtTreeClasses.Select("ClassID = '" & Replace(txtClassID.Text, "'", "''") & "'")
            If drWork.Length = 0 Then
                bAddMode = True
            Else
                bAddMode = False
            End If

        Else
            drWork = dtTreeClasses.Select("ClassID = '" & Replace(sClassSelected, "'", "''") & "'")
            If drWork.Length = 0 Then
                bAddMode = True
            Else
                bAddMode = False
            End If
        End If

        If bAddMode = True Then 'Add selected
            drTreeClasses = dtTreeClasses.NewRow

            drTreeClasses("ClassID") = txtClassID.Text
            drTreeClasses("Description") = txtDescription.Text
            ' Stores the combo text, e.g. "25", which reloads later as index 25.
            drTreeClasses("DeductionPercentage") = cmbDeduction.Text
            drTreeClasses("Timber") = bTimber
            ' Mono's DataGrid locks for good when its bound table gets a first row; the reset binds it again.
            If dtTreeClasses.Rows.Count = 0 Then grdTreeClasses.DataSource = Nothing
            dtTreeClasses.Rows.Add(drTreeClasses)
        Else
            'Set the updated record's values - Update.
            drTreeClasses = drWork(0)
            ' Snapshot of the row taken before the edit, so a failed save can restore it.
            oOldValues = drTreeClasses.ItemArray

            drTreeClasses.BeginEdit()
            drTreeClasses("ClassID") = txtClassID.Text
            drTreeClasses("Description") = txtDescription.Text
            drTreeClasses("DeductionPercentage") = cmbDeduction.Text
            drTreeClasses("Timber") = bTimber

            ' Ends the edit begun above and leaves the row marked unchanged in the table.
            drTreeClasses.AcceptChanges()
        End If

        ' The old ID goes with the row so the store can tell which record to replace; it is empty
        ' for a new class.
        sMsg = oIO.TreeClassesSave(sClassSelected, drTreeClasses)

        If Len(sMsg) = 0 Then
            Call TreeClassesReset()
        ElseIf bAddMode Then
            ' A failed save leaves the table as it was, so a retry is not taken for a duplicate.
            dtTreeClasses.Rows.Remove(drTreeClasses)
        Else
            ' Puts back the snapshot taken before the edit, so the grid matches the stored data
            ' after a failed update.
            drTreeClasses.ItemArray = oOldValues
            drTreeClasses.AcceptChanges()
        End If

        Return sMsg

    End Function
    Public Sub SelectTreeClass()
        Dim nRow As Integer
        Dim Rows() As DataRow
        Dim Response As Short

        ' An empty grid has no current row to read.
        If grdTreeClasses.VisibleRowCount = 0 Then
            Exit Sub
        End If

        ' The clicked row's ID is read before a save reloads the grid.
        nRow = grdTreeClasses.CurrentRowIndex
        Dim oClassID As Object = grdTreeClasses.Item(nRow, 0)
        If bChange = True Then
            Response = MsgBox("Changes have been made.  Do you wish to save them before continuing?",  _
            MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton1, "Change Notification")
            ' Answering No skips the save, and the edits in the fields are then overwritten by the
            ' row being loaded.
            If Response = MsgBoxResult.Yes Then
                Dim sMsg As String = TreeClassesSaveRtn()
                If Len(Trim(sMsg)) > 0 Then
                    MsgBox(sMsg, MsgBoxStyle.Critical, "Change Notification")
                    Exit Sub
                End If
            End If
        End If

        Rows = dtTreeClasses.Select("ClassID = '" & Replace(oClassID & "", "'", "''") & "'")
        ' No matching row, e.g. a blank cell, leaves the form cleared for a new entry.
        If Rows.Length = 0 Then
            itmDelete.Visible = False
            itmCancel.Visible = False
            TreeClassesReset()
        Else
            drTreeClasses = Rows(0)

            itmDelete.Visible = True
            itmCancel.Visible = True
            txtClassID.Text = drTreeClasses("ClassID")
            ' Kept as the key that a later save or delete uses to find this record.
            sClassSelected = txtClassID.Text
            txtDescription.Text = drTreeClasses("Description")
            ' Works because item n of the combo is the text of n.
            cmbDeduction.SelectedIndex = drTreeClasses("DeductionPercentage")

            If drTreeClasses("Timber") Then
                chkTimber.Checked = True
            Else
                chkTimber.Checked = False
            End If
        End If

        'Set the focus to the Class ID.
        txtClassID.Select()

        'Reset the change flag.
        bChange = False
    End Sub

    ''' <summary>
    ''' Both this and CurrentCellChanged call SelectTreeClass, so one click can load the row twice;
    ''' the second pass finds bChange cleared and does not prompt.
    ''' </summary>
    Private Sub grdTreeClasses_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdTreeClasses.Click
        'Code to manage the current cell of the grid.  Click is required and 
        'CurrentCellChanged when movement occurs around the grid without clicking a new cell.
        Call SelectTreeClass()
    End Sub

    Private Sub itmSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles itmSave.Click
        Dim sMsg As String = TreeClassesSaveRtn()
        If Len(Trim(sMsg)) > 0 Then
            MsgBox(sMsg, MsgBoxStyle.Critical, "Change Notification")
            Exit Sub
        End If
    End Sub

    Private Sub itmCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles itmCancel.Click
        Dim Response As Short

        ' Answering No keeps the form and its edits unchanged; only Yes followed by a successful
        ' save, or having no edits, clears the form.
        If bChange Then
            Response = MsgBox("Changes have been made.  Do you wish to save them before continuing?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton1, "Change Notification")
            If Response = MsgBoxResult.No Then
                Exit Sub
            End If
            Dim sMsg As String = TreeClassesSaveRtn()
            If Len(Trim(sMsg)) > 0 Then
                MsgBox(sMsg, MsgBoxStyle.Critical, "Change Notification")
                Exit Sub
            End If
        End If

        Call TreeClassesReset()
    End Sub

    Private Sub itmDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles itmDelete.Click
        Dim Response As Short
        Dim sMsg As String

        If Len(sClassSelected) = 0 Then
            MsgBox("Must select a row before it can be deleted", MsgBoxStyle.OKOnly, "Delete Notification")
            Exit Sub
        End If

        Response = MsgBox("Do you wish delete all information related to this record?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton1, "Delete Notification")
        If Response = MsgBoxResult.No Then
            Exit Sub
        End If

        sMsg = oIO.TreeClassesDelete(sClassSelected)
        If Len(sMsg) = 0 Then
            sClassSelected = ""
            Call TreeClassesReset()
        Else
            MsgBox(sMsg, MsgBoxStyle.Critical, "Change Notification")
        End If
    End Sub

    Private Sub itmReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles itmReset.Click
        If Len(sClassSelected) = 0 Then
            TreeClassesReset()
        Else
            ' Cleared first so SelectTreeClass reloads the grid's current row without offering to
            ' save the edits being discarded.
            bChange = False
            SelectTreeClass()
        End If
    End Sub

    Private Sub itmClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles itmClose.Click
        Dim Response As Integer

        If bChange = True Then
            Response = MsgBox("Changes have been made.  Do you wish to save them before continuing?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton1, "Change Notification")
            If Response = MsgBoxResult.Yes Then
                Dim sMsg As String = TreeClassesSaveRtn()
                If Len(Trim(sMsg)) > 0 Then
                    MsgBox(sMsg, MsgBoxStyle.Critical, "Change Notification")
                    Exit Sub
                End If
            End If
        End If

        Call CallCloseForm()
    End Sub

    ''' <summary>
    ''' Completes typed text to the first item whose opening characters match, ignoring case, up to
    ''' the caret. Example: with "2" shown, typing "5" gives "25", which matches item "25" and is
    ''' kept; typing "a" after "1" gives "1A" with the caret at 2, no item matches, and the
    ''' character before the caret is cut to leave "1" with the caret at 1.
    ''' </summary>
    Private Sub cmbTextChanged(ByVal sender As Object)
        'This new event handler deals with bugs in the default implementation of the .Net combo box.
        'Autoappend causes some difficulties, so we're handling a bit of it ourselves.
        Dim bFound As Boolean
        Dim cb As ComboBox = DirectCast(sender, ComboBox)
        Dim s1 As String = cb.Text
        Dim iSelStart As Integer = cb.SelectionStart
        ' A caret at the start means nothing was typed to match against.
        If iSelStart = 0 Then
            Exit Sub
        End If
        bFound = False
        For i As Integer = 0 To cb.Items.Count - 1
            If UCase(Mid(cb.Items(i), 1, iSelStart)) = UCase(Mid(s1, 1, iSelStart)) Then
                cb.Text = cb.Items(i)
                cb.SelectionStart = iSelStart
                bFound = True
                Exit For
            End If
        Next
        If bFound = False Then
            cb.Text = Mid(s1, 1, iSelStart - 1) & Mid(s1, iSelStart + 1)
            cb.SelectionStart = iSelStart - 1
        End If
    End Sub

    Private Sub cmbKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim cb As System.Windows.Forms.ComboBox = DirectCast(sender, System.Windows.Forms.ComboBox)
        ' Backspace with the caret at position 0 or 1 selects item "0" instead of leaving an empty
        ' or partial percentage.
        If Asc(e.KeyChar) = Keys.Back Then
            Select Case cb.SelectionStart
                Case Is <= 1
                    cb.SelectedIndex = 0
            End Select
        End If
    End Sub

    Private Sub cmbDeduction_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbDeduction.KeyPress
        cmbKeyPress(sender, e)
    End Sub

    Private Sub cmbDeduction_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDeduction.TextChanged
        cmbTextChanged(sender)
    End Sub

    ''' <summary>
    ''' Each edit handler only raises the change flag; the save prompts check it.
    ''' </summary>
    Private Sub txtClassID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClassID.TextChanged
        bChange = True
    End Sub
    Private Sub txtDescription_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescription.TextChanged
        bChange = True
    End Sub
    Private Sub cmbDeduction_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDeduction.SelectedIndexChanged
        bChange = True
    End Sub
    Private Sub chkTimber_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTimber.CheckedChanged
        bChange = True
    End Sub

End Class
