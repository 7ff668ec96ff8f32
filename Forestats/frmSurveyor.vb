' Edits one surveyor record in a Windows form. Loading reads a table through MainIO, fills the
' text boxes from its first row and fills a state/province combo from a sorted list. Any edit sets
' a dirty flag. Save writes the boxes back into the same DataRow, passes it to MainIO and reloads
' on success, while Close offers to save first. SurveyorReset must run before SaveRtn, because
' drSurveyor is only assigned there, and the Closing event always closes MainIO's connection.
Imports System.ComponentModel

Public Class frmSurveyor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ID of the loaded row, kept so SaveRtn can write it back unchanged.
    ''' </summary>
    Dim iID As Integer = 0
    ''' <summary>
    ''' Dirty flag set by every edit handler and by a combo selection, cleared after a reload or
    ''' successful save; itmClose_Click reads it.
    ''' </summary>
    Dim bChange As Boolean
    Dim dtSurveyor As New DataTable
    ''' <summary>
    ''' Row being edited, taken from the first row of dtSurveyor; SaveRtn writes into this same row
    ''' rather than a new one.
    ''' </summary>
    Dim drSurveyor As DataRow
    Dim oIO As New MainIO

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub frmSurveyor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bChange = False
        SurveyorReset()
    End Sub
    ''' <summary>
    ''' An empty list shows the free-text box instead of the combo. Otherwise keys go to cmbStates
    ''' and their values to lstUSA in the same index order, so a combo index also finds its US flag.
    ''' The entry matching txtState, ignoring case, is selected, else the first.
    ''' </summary>
    Private Sub PopulateStates()
        Dim slStates As New SortedList
        Dim i As Integer
        Dim iSelect As Integer

        slStates = oIO.StatesList()
        If slStates.Count = 0 Then
            txtState.Visible = True
            cmbStates.Visible = False
        Else
            txtState.Visible = False
            cmbStates.Visible = True
            cmbStates.Items.Clear()
            iSelect = 0
            For i = 0 To slStates.Count - 1
                cmbStates.Items.Add(slStates.GetKey(i))
                lstUSA.Items.Add(slStates(slStates.GetKey(i)))
                If StrComp(CStr(slStates.GetKey(i)), txtState.Text, CompareMethod.Text) = 0 Then
                    iSelect = i
                End If
            Next
            ' Setting SelectedIndex raises cmbStates_SelectedIndexChanged, which sets the labels
            ' and bChange; SurveyorReset clears bChange afterwards.
            cmbStates.SelectedIndex = iSelect
        End If
    End Sub
    Private Sub txtFirstName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFirstName.TextChanged
        bChange = True
    End Sub

    Private Sub txtLastName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLastName.TextChanged
        bChange = True
    End Sub

    Private Sub txtAddr1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddr1.TextChanged
        bChange = True
    End Sub

    Private Sub txtAddr2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddr2.TextChanged
        bChange = True
    End Sub

    Private Sub txtCity_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCity.TextChanged
        bChange = True
    End Sub

    Private Sub txtState_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtState.TextChanged
        bChange = True
    End Sub

    Private Sub txtPostalCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostalCode.TextChanged
        bChange = True
    End Sub

    ''' <summary>
    ''' Keeps only characters IsNumeric accepts singly, then inserts dashes after the 3rd and 6th
    ''' digit, so "5551234567" becomes "555-123-4567". Assigning txtPhone.Text re-enters this
    ''' handler, and that pass rebuilds the same string.
    ''' </summary>
    Private Sub txtPhone_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPhone.TextChanged
        bChange = True
        Dim i As Integer
        Dim sTemp As String
        Dim iPos As Integer
        Dim sPhone As String

        sTemp = Trim(txtPhone.Text)
        iPos = txtPhone.SelectionStart
        sPhone = ""
        sTemp = Replace(sTemp, "-", "")
        For i = 1 To Len(sTemp)
            If IsNumeric(Mid(sTemp, i, 1)) Then
                sPhone = sPhone & Mid(sTemp, i, 1)
            End If
        Next
        If Len(sPhone) > 3 Then
            sPhone = Mid(sPhone, 1, 3) & "-" & Mid(sPhone, 4)
        End If
        If Len(sPhone) > 7 Then
            sPhone = Mid(sPhone, 1, 7) & "-" & Mid(sPhone, 8)
        End If
        txtPhone.Text = sPhone
        'Need to place the cursor in the best place
        If iPos = 4 Or iPos = 8 Then
            iPos = iPos + 1
        End If
        txtPhone.SelectionStart = iPos
    End Sub

    Private Sub txtEMail_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEMail.TextChanged
        bChange = True
    End Sub

    Private Sub CallCloseForm()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Reloads from the data source, discarding unsaved edits. Only AddressLine2 is checked for
    ''' DBNull. The field assignments fire the TextChanged handlers, which is why bChange is cleared
    ''' last, after PopulateStates.
    ''' </summary>
    Private Sub SurveyorReset()
        dtSurveyor = oIO.SurveyorRead()

        txtLastName.Text = ""
        txtFirstName.Text = ""
        txtAddr1.Text = ""
        txtAddr2.Text = ""
        txtCity.Text = ""
        txtState.Text = ""
        txtPostalCode.Text = ""
        txtPhone.Text = ""
        txtEMail.Text = ""
        ' A Nothing table means the read failed, so the form closes instead of showing a record.
        If dtSurveyor Is Nothing Then
            MsgBox("Error when connecting to data.  Please retry.", MsgBoxStyle.Critical, "Error Connection")
            CallCloseForm()
            Exit Sub
        End If

        drSurveyor = dtSurveyor.Rows(0)
        iID = drSurveyor("ID")
        txtLastName.Text = drSurveyor("LastName")
        txtFirstName.Text = drSurveyor("FirstName")
        txtAddr1.Text = drSurveyor("AddressLine1")
        If Not IsDBNull(drSurveyor("AddressLine2")) Then
            txtAddr2.Text = drSurveyor("AddressLine2")
        End If
        txtCity.Text = drSurveyor("City")
        txtState.Text = drSurveyor("State")
        txtPostalCode.Text = drSurveyor("PostalCode")
        txtPhone.Text = drSurveyor("Phone")
        txtEMail.Text = drSurveyor("EMailAddress")

        PopulateStates()
        bChange = False
    End Sub

    ''' <summary>
    ''' The lstUSA entry at the same index says whether the chosen key is a US state, which picks
    ''' the label wording. The key is copied into txtState because SaveRtn saves the text box, not
    ''' the combo.
    ''' </summary>
    Private Sub cmbStates_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbStates.SelectedIndexChanged
        Dim bUSA As Boolean
        Dim iSel As Integer

        bChange = True
        iSel = cmbStates.SelectedIndex
        bUSA = lstUSA.Items(iSel)
        If bUSA Then
            lblState.Text = "State:"
            lblPostalCode.Text = "Zip Code:"
        Else
            lblState.Text = "Province:"
            lblPostalCode.Text = "Postal Code:"
        End If
        txtState.Text = cmbStates.Items(iSel)
    End Sub

    Private Sub itmSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmSave.Click
        SaveRtn()
    End Sub
    ''' <summary>
    ''' Copies every box into drSurveyor and asks MainIO to save it. An empty error string means
    ''' success, which clears the flag and reloads. Otherwise the message is shown, and False lets
    ''' itmClose_Click keep the form open.
    ''' </summary>
    Private Function SaveRtn() As Boolean
        drSurveyor("ID") = iID
        drSurveyor("LastName") = txtLastName.Text
        drSurveyor("FirstName") = txtFirstName.Text
        drSurveyor("AddressLine1") = txtAddr1.Text
        drSurveyor("AddressLine2") = txtAddr2.Text
        drSurveyor("City") = txtCity.Text
        drSurveyor("State") = txtState.Text
        drSurveyor("PostalCode") = txtPostalCode.Text
        drSurveyor("Phone") = txtPhone.Text
        drSurveyor("EMailAddress") = txtEMail.Text

        Dim sError As String = oIO.SurveyorSave(drSurveyor)
        If Len(sError) = 0 Then
            bChange = False
            SaveRtn = True
            SurveyorReset()
        Else
            MsgBox(sError, MsgBoxStyle.Critical, "Change Notification")
            SaveRtn = False
        End If

    End Function

    Private Sub itmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmClose.Click
        Dim iAnswer As Integer

        ' Answering No closes and discards the edits. Answering Yes closes only if the save
        ' succeeds.
        If bChange Then
            iAnswer = MsgBox("Changes have been made.  Do you wish to save them before continuing?", _
                     MsgBoxStyle.YesNo, "Change Notification")
            If iAnswer = MsgBoxResult.Yes Then
                If Not SaveRtn() Then
                    Exit Sub
                End If
            End If
        End If
        CallCloseForm()
    End Sub

    Private Sub itmReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmReset.Click
        SurveyorReset()
    End Sub
    ''' <summary>
    ''' Autocompletes as the user types. With the caret at iPos, it finds the first item whose first
    ''' iPos characters match the typed text, ignoring case, shows that item and keeps the caret.
    ''' Typing "Ala" gives "Alabama" with the caret at 3. With no match the character just before
    ''' the caret is removed, so "Alx" becomes "Al" with the caret at 2.
    ''' </summary>
    Private Sub cmbTextChanged(ByVal sender As Object)
        Dim bFound As Boolean
        Dim iCtr, iPos As Integer
        Dim cbo As ComboBox = CType(sender, ComboBox)
        Dim sTemp As String = cbo.Text
        iPos = cbo.SelectionStart

        If Not iPos = 0 Then
            bFound = False
            'Find the first entry matching the pattern 
            For iCtr = 0 To cbo.Items.Count - 1
                If UCase(Mid(CType(cbo.Items(iCtr), String), 1, iPos)) = UCase(Mid(sTemp, 1, iPos)) Then
                    cbo.Text = CType(cbo.Items(iCtr), String)
                    cbo.SelectionStart = iPos
                    bFound = True
                    Exit For
                End If
            Next
            If Not bFound Then
                cbo.Text = Mid(sTemp, 1, iPos - 1) & Mid(sTemp, iPos + 1)
                cbo.SelectionStart = iPos - 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Backspace with the caret at 0 or 1 would empty the text, so the first item is selected
    ''' instead.
    ''' </summary>
    Private Sub cmbKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = Keys.Back Then
            Dim cbo As ComboBox = CType(sender, ComboBox)
            Dim iPos As Integer = cbo.SelectionStart
            If iPos <= 1 Then
                cbo.SelectedIndex = 0
            End If
        End If
    End Sub

    Private Sub cmbStates_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbStates.KeyPress
        cmbKeyPress(sender, e)
    End Sub

    Private Sub cmbStates_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbStates.TextChanged
        cmbTextChanged(sender)
    End Sub
    ''' <summary>
    ''' Runs however the form closes, including after a failed read in SurveyorReset.
    ''' </summary>
    Private Sub frmSurveyor_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        oIO.CloseConnection()
    End Sub
End Class
