' Maintains the list of practices: a grid shows the table read through MainIO, and two text boxes
' edit one row at a time, with the ID box reading "New" for an unsaved entry. Clicking the grid
' loads the chosen row into the boxes after offering to save pending edits, which are tracked by
' bChange. Saving trims the entry, strips quote marks, and chooses between add and update by
' whether the ID is numeric and found in the table. It then writes the row through MainIO and, on
' success, rereads everything. Delete, Cancel, Reset and Close all route back through the same
' reset or save-prompt steps.
Option Explicit On 

Imports System
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class frmPractices
    ''' <summary>
    ''' Table last read by PracticesReset; the grid is bound to it, and row lookups by PracticeID
    ''' run against it.
    ''' </summary>
    Private dtPractices As DataTable = New DataTable
    ''' <summary>
    ''' Row most recently selected or built for saving; it is the row handed to PracticesSave.
    ''' </summary>
    Private drPractices As DataRow
    Private oIO As New MainIO
    ''' <summary>
    ''' True once the practice text changes after a reset or selection; it drives every
    ''' save-before-continuing prompt.
    ''' </summary>
    Private bChange As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub frmPractices_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PracticesReset()
    End Sub

    ''' <summary>
    ''' Clears the boxes, rereads and rebinds the table, then hides Delete and Cancel so the form
    ''' starts in add mode.
    ''' </summary>
    Private Sub PracticesReset()
        Dim dtsTableStyle As DataGridTableStyle
        Dim iWidth As Integer

        txtPracticeID.Text = ""
        txtPractice.Text = ""
        dtPractices = oIO.PracticesRead
        grdPractices.DataSource = dtPractices

        ' A fresh style mapped to the grid's data member gets default column styles for the bound
        ' columns, which lets the widths below be set by index.
        dtsTableStyle = New DataGridTableStyle()
        dtsTableStyle.MappingName = grdPractices.DataMember
        grdPractices.TableStyles.Clear()
        grdPractices.TableStyles.Add(dtsTableStyle)

        iWidth = grdPractices.Width
        ' Column 1, the practice text, takes the full grid width, while column 0, the ID, is
        ' hidden at zero width but can still be read through the grid's Item.
        grdPractices.TableStyles(0).GridColumnStyles(1).Width = iWidth
        grdPractices.TableStyles(0).GridColumnStyles(0).Width = 0

        txtPractice.Select()
        ' "New" marks add mode; the save routine treats any non-numeric ID as a new row.
        txtPracticeID.Text = "New"
        itmDelete.Visible = False
        itmCancel.Visible = False
        ' Clearing txtPractice above fires its TextChanged and sets the flag, so it is cleared
        ' last here.
        bChange = False

    End Sub

    Private Sub CallCloseForm()
        Me.Close()
    End Sub

    Private Sub grdPractices_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPractices.CurrentCellChanged
        SelectPractice()
        Exit Sub
    End Sub

    Private Sub SelectPractice()
        Dim drArray() As DataRow
        Dim iRow As Integer

        ' An empty grid has no current row to read.
        If grdPractices.VisibleRowCount = 0 Then Exit Sub

        ' The clicked row's ID is read before a save reloads the grid.
        iRow = grdPractices.CurrentRowIndex
        Dim oPracticeID As Object = grdPractices.Item(iRow, 0)
        ' Answering Yes with a failing save shows the error and abandons the selection; answering
        ' No discards the edits.
        If bChange = True Then
            Dim iAnswer As Integer
            Dim sMessage As String

            iAnswer = CInt(MsgBox("Changes have been made.  Do you wish to save them before continuing?", MsgBoxStyle.YesNo, "Change Notification"))

            If iAnswer = DialogResult.Yes Then
                sMessage = PracticesSaveRtn()
                If Len(Trim(sMessage)) > 0 Then
                    MsgBox(sMessage, MsgBoxStyle.Critical, "Change Notification")
                    Exit Sub
                End If
            End If
        End If

        ' If no row in the reread table matches the ID, the form falls back to add mode through a
        ' reset.
        drArray = dtPractices.Select("PracticeID = " & oPracticeID & "")

        If drArray.Length = 0 Then
            itmDelete.Visible = False
            itmCancel.Visible = False
            PracticesReset()
        Else
            drPractices = drArray(0)
            itmDelete.Visible = True
            itmCancel.Visible = True
            txtPracticeID.Text = CStr(drPractices("PracticeID"))
            txtPractice.Text = CStr(drPractices("Practice"))
        End If

        txtPractice.Select()
        ' Filling the boxes above fired TextChanged, so the flag is cleared after them.
        bChange = False

    End Sub

    ''' <summary>
    ''' Validates and saves the edit boxes, returning an empty string on success or else the message
    ''' to show the user.
    ''' </summary>
    Function PracticesSaveRtn() As String
        Dim bAdd As Boolean
        Dim drArray() As DataRow
        Dim sMessage As String

        txtPracticeID.Text = Trim(UCase(txtPracticeID.Text))
        ' Double quotes (Chr 34) and single quotes (Chr 39) are stripped before trimming, so an
        ' entry of  Thin's  is saved as Thins.
        txtPractice.Text = Replace(txtPractice.Text, Chr(34), "")
        txtPractice.Text = Replace(txtPractice.Text, Chr(39), "")
        txtPractice.Text = Trim(txtPractice.Text)

        If Len(txtPractice.Text) = 0 Then
            sMessage = "Practice must be entered"
            Return sMessage
        End If

        ' A numeric ID found in the table means update; a non-numeric ID such as "New", or a
        ' numeric one not present, means add.
        If IsNumeric(txtPracticeID.Text) Then
            drArray = dtPractices.Select("PracticeID = " & txtPracticeID.Text)
            If drArray.Length = 0 Then
                bAdd = True
            Else
                bAdd = False
            End If
        Else
            bAdd = True
        End If

        'SAVE IN DATABASE
        If bAdd Then
            drPractices = dtPractices.NewRow
            ' New rows are passed to PracticesSave with ID 0.
            drPractices("PracticeID") = 0
            drPractices("Practice") = txtPractice.Text
            ' Mono's DataGrid locks for good when its bound table gets a first row; the reset binds it again.
            If dtPractices.Rows.Count = 0 Then grdPractices.DataSource = Nothing
            dtPractices.Rows.Add(drPractices)
        Else
            drPractices = drArray(0)
            ' The existing row is edited in place and its changes accepted before it is handed to
            ' PracticesSave.
            drPractices.BeginEdit()
            drPractices("PracticeID") = txtPracticeID.Text
            drPractices("Practice") = txtPractice.Text
            drPractices.AcceptChanges()
        End If
        sMessage = oIO.PracticesSave(drPractices)

        ' Only a successful save reloads the form; on failure the boxes keep the user's text so it
        ' can be corrected.
        If Len(sMessage) = 0 Then PracticesReset()
        Return sMessage

    End Function

    Private Sub grdPractices_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPractices.Click
        SelectPractice()
    End Sub

    Private Sub itmSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmSave.Click
        Dim sMessage As String

        sMessage = PracticesSaveRtn()

        If Len(Trim(sMessage)) > 0 Then
            MsgBox(sMessage, MsgBoxStyle.Critical, "Change Notification")
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' With pending edits, No leaves the form as it is, and Yes resets only if the save succeeds;
    ''' with no edits, the form resets at once.
    ''' </summary>
    Private Sub itmCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmCancel.Click
        If bChange = True Then
            Dim iAnswer As Integer

            iAnswer = CInt(MsgBox("Changes have been made.  Do you wish to save them before continuing?", MsgBoxStyle.YesNo, "Change Notification"))

            If iAnswer = DialogResult.No Then
                Exit Sub
            End If
            Dim sMessage As String = PracticesSaveRtn()
            If Len(Trim(sMessage)) > 0 Then
                MsgBox(sMessage, MsgBoxStyle.Critical, "Change Notification")
                Exit Sub
            End If
        End If
        PracticesReset()
    End Sub

    Private Sub itmDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmDelete.Click
        Dim sMessage As String
        Dim iAnswer As Integer

        ' Only a loaded row has a numeric ID; in add mode the box reads "New".
        If IsNumeric(txtPracticeID.Text) = False Then
            MsgBox("Must select a row before it can be deleted", _
                            MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, "Delete Notification")
            Exit Sub
        End If

        iAnswer = CInt(MsgBox("Do you wish delete all information related to this record?", MsgBoxStyle.YesNo, "Delete Notification"))

        If iAnswer = MsgBoxResult.No Then Exit Sub

        ' The ID text is passed as it stands; an empty returned message means success.
        sMessage = oIO.PracticesDelete(txtPracticeID.Text)

        If Len(sMessage) = 0 Then
            txtPracticeID.Text = "New"
            PracticesReset()
        Else
            MsgBox(sMessage, MsgBoxStyle.Critical, "Change Notification")
        End If
    End Sub

    Private Sub itmReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmReset.Click
        ' For a loaded row, clearing the flag first lets SelectPractice reload the current grid
        ' row without prompting, discarding edits; in add mode the form is simply reset.
        If IsNumeric(txtPracticeID.Text) = True Then
            bChange = False
            SelectPractice()
        Else
            PracticesReset()
        End If
    End Sub

    Private Sub itmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmClose.Click
        Dim sMessage As String

        ' Answering No closes without saving; a failed save keeps the form open.
        If bChange = True Then
            Dim iAnswer As Integer

            iAnswer = CInt(MsgBox("Changes have been made.  Do you wish to save them before continuing?", MsgBoxStyle.YesNo, "Change Notification"))

            If iAnswer = DialogResult.Yes Then
                sMessage = PracticesSaveRtn()
                If Len(Trim(sMessage)) > 0 Then
                    MsgBox(sMessage, MsgBoxStyle.Critical, "Change Notification")
                    Exit Sub
                End If
            End If
        End If
        CallCloseForm()
    End Sub

    Private Sub txtPractice_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPractice.TextChanged
        ' Changes made in code while loading or resetting also set the flag, so those callers
        ' clear it afterwards.
        bChange = True
    End Sub

End Class
