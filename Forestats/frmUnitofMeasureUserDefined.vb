''' <summary>
''' Edits a user-defined volume table as a grid of 35 rows by 15 columns of integer text boxes,
''' holding one set of values for standing trees and another for logs, and saves both through
''' MainIO. On load, InitialGrid reads the display settings and the volume rows into the iTrees and
''' iLogs arrays. The form then builds the header labels and 525 text boxes at runtime. Switching
''' cmbVolume makes Labeling relabel the columns and LoadArray swap the grid between the two arrays.
''' Saving writes the display row first and then rebuilds every volume row from both arrays, while
''' bChange tracks unsaved edits for the close prompt. Most methods find the runtime controls by
''' their position in Me.Controls, so the order in which they are added must stay fixed.
''' </summary>
Public Class frmUnitofMeasureUserDefined
    Inherits System.Windows.Forms.form

    ''' <summary>
    ''' Each save method on this object returns an empty string on success and a message to show
    ''' otherwise.
    ''' </summary>
    Private oIO As New MainIO
    Private dtUnitOfMeasureUserDefined As New DataTable
    Private dtUnitOfMeasureUserDefinedDisplay As New DataTable
    ''' <summary>
    ''' Used only as loop temporaries while the labels are created; each new label then lives in
    ''' Me.Controls.
    ''' </summary>
    Private lblV, lblH As System.Windows.Forms.label
    ''' <summary>
    ''' bInitial stays True until Load finishes, so text changes and the mode swap in LoadArray are
    ''' ignored while values are set in code.
    ''' </summary>
    Private bChange As Boolean, bInitial As Boolean = True
    ''' <summary>
    ''' Slots 0 to 524 hold the 35 by 15 grid in row-major order.
    ''' </summary>
    Private iTrees(525), iLogs(525) As Integer

    Private Sub frmUnitofMeasureUserDefined_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i, j, Counter1, Counter2 As Integer
        '************************
        '**** load screen and user defined unit of measure
        '************************
        InitialGrid()
        ' Labeling expects these column labels at Controls indices 6 to 20, the row labels at 21
        ' to 55, and the text boxes from 56 on.
        For i = 1 To 15
            lblH = New System.Windows.Forms.label
            lblH.Width = 24
            lblH.Height = 16
            lblH.Top = 96
            lblH.Left = i * 40 + 8
            lblH.ForeColor = Color.White
            lblH.TextAlign = ContentAlignment.MiddleCenter
            Me.Controls.Add(lblH)
        Next i
        For i = 1 To 35
            lblV = New System.Windows.Forms.label
            lblV.Width = 24
            lblV.Height = 16
            lblV.Left = 8
            lblV.Top = 112 + (i - 1) * 24
            lblV.TextAlign = ContentAlignment.MiddleRight
            lblV.ForeColor = Color.White
            Me.Controls.Add(lblV)
        Next i
        ' TabIndex starts at 4, and Counter1 - 4 gives the array slot, so row i and column j map
        ' to slot (i-1)*15 + (j-1); row 2, column 3 is slot 17.
        Counter1 = 4
        For i = 1 To 35
            For j = 1 To 15
                txtXY = New System.Windows.Forms.TextBox
                txtXY.MaxLength = 4
                txtXY.TabIndex = Counter1
                txtXY.Width = 32
                txtXY.Height = 20
                txtXY.Top = 112 + (i - 1) * 24
                txtXY.Left = j * 40 + 8
                txtXY.Text = iTrees(Counter1 - 4)
                AddHandler txtXY.TextChanged, AddressOf Me.txtXY_TextChanged
                AddHandler txtXY.KeyPress, AddressOf Me.txtXY_KeyPress
                Me.Controls.Add(txtXY)
                Counter1 = Counter1 + 1
            Next j
        Next i
        ' pick number of logs
        ' inititally pick trees
        cmbVolume.SelectedIndex = 0
        cmbLogs.SelectedIndex = 0
        ' The SelectedIndex assignments here and in InitialGrid can raise handlers that set
        ' bChange, so it is cleared only afterwards; cmbVolume's handler runs Labeling then, but
        ' LoadArray exits while bInitial is still True.
        bChange = False
        bInitial = False
    End Sub

    ''' <summary>
    ''' Reloads both arrays from storage, discarding any unsaved grid values.
    ''' </summary>
    Private Sub InitialGrid()
        '***************************
        ' does the database query and initialized values    
        '***************************
        Dim DR As DataRow
        Dim iTreeCount, iLogCount, i As Integer
        '****** read user defined display
        dtUnitOfMeasureUserDefinedDisplay = oIO.UnitOfMeasureUserDefinedDisplayRead
        ' Defaults kept when the display table has no rows: index 0 (16ft True) and a generic
        ' name.
        cmbLogs.SelectedIndex = 0
        txtDisplayUnitOfMeasure.Text = "User Defined Unit of Measure"
        For Each DR In dtUnitOfMeasureUserDefinedDisplay.Rows
            If DR.Item("16ft") Then
                cmbLogs.SelectedIndex = 0
            Else
                cmbLogs.SelectedIndex = 1
            End If
            txtDisplayUnitOfMeasure.Text = DR.Item("DisplayName")
            ' Only the first display row is used.
            Exit For
        Next
        '*********************************
        dtUnitOfMeasureUserDefined = oIO.UnitOfMeasureUserDefinedRead
        iLogCount = 0
        iTreeCount = 0
        ' Each row's slot is its position among rows of the same kind in read order, so grid
        ' placement depends on rows returning in the order UnitOfMeasureUserDefinedSaveRtn writes
        ' them; each array has room for 525.
        For Each DR In dtUnitOfMeasureUserDefined.Rows
            If DR.Item("StandingTree") Then
                iTrees(iTreeCount) = DR.Item("Volume")
                iTreeCount = iTreeCount + 1
            Else
                iLogs(iLogCount) = DR.Item("Volume")
                iLogCount = iLogCount + 1
            End If
        Next
        ' Slots beyond the rows read are zeroed, so values from an earlier load cannot survive a
        ' reload.
        For i = iLogCount To 524
            iLogs(i) = 0
        Next
        For i = iTreeCount To 524
            iTrees(i) = 0
        Next
    End Sub

    ''' <summary>
    ''' Load assigns each new text box to this field in turn; other methods declare a local of the
    ''' same name that hides it.
    ''' </summary>
    Private WithEvents txtXY As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Runs after cmbVolume has changed, so the boxes still show the previous mode: for index 0 the
    ''' boxes are stored into iLogs and iTrees is shown, otherwise the reverse; non-numeric text is
    ''' stored as 0.
    ''' </summary>
    Private Sub LoadArray()
        Dim counter As Integer
        Dim txtXY As System.Windows.Forms.TextBox

        '**** blast all numbers around for new mode
        If bInitial Then Exit Sub
        If cmbVolume.SelectedIndex = 0 Then
            For counter = 0 To 524
                ' The text boxes start at Controls index 56, so slot counter is control counter +
                ' 56.
                txtXY = CType(Me.Controls.Item(counter + 56), TextBox)
                If IsNumeric(txtXY.Text) Then
                    iLogs(counter) = CInt(txtXY.Text)
                Else
                    iLogs(counter) = 0
                End If
                ' Assigning Text raises txtXY_TextChanged, which sets bChange whenever the shown
                ' value differs.
                txtXY.Text = iTrees(counter)
            Next
        Else
            For counter = 0 To 524
                txtXY = CType(Me.Controls.Item(counter + 56), TextBox)
                If IsNumeric(txtXY.Text) Then
                    iTrees(counter) = CInt(txtXY.Text)
                Else
                    iTrees(counter) = 0
                End If
                txtXY.Text = iLogs(counter)
            Next
        End If
    End Sub

    Private Sub Labeling()
        Dim counter As Integer
        Dim lblCount As System.Windows.Forms.Label
        '**** format the labels on the screen
        If cmbVolume.SelectedIndex = 0 Then
            lblMerchantable.Text = "Merchantable Height in Number of Logs"
        Else
            lblMerchantable.Text = "Length of Log in Feet"
        End If
        For counter = 1 To 15
            lblCount = CType(Me.Controls.Item(counter + 5), Label)
            If cmbVolume.SelectedIndex = 0 Then
                ' Tree columns are merchantable heights in half-log steps, with column n showing
                ' (n+1)/2; column 4 shows 2.5. UnitOfMeasureUserDefinedSaveRtn saves the same
                ' values as Length.
                Select Case counter
                    Case 1 : lblCount.Text = "1"
                    Case 2 : lblCount.Text = "1.5"
                    Case 3 : lblCount.Text = "2"
                    Case 4 : lblCount.Text = "2.5"
                    Case 5 : lblCount.Text = "3"
                    Case 6 : lblCount.Text = "3.5"
                    Case 7 : lblCount.Text = "4"
                    Case 8 : lblCount.Text = "4.5"
                    Case 9 : lblCount.Text = "5"
                    Case 10 : lblCount.Text = "5.5"
                    Case 11 : lblCount.Text = "6"
                    Case 12 : lblCount.Text = "6.5"
                    Case 13 : lblCount.Text = "7"
                    Case 14 : lblCount.Text = "7.5"
                    Case 15 : lblCount.Text = "8"
                End Select
            Else
                ' Str puts a leading space before a positive number, hence Trim; log columns 1 to
                ' 15 read 6 to 20 feet.
                lblCount.Text = Trim(Str(counter + 5))
            End If
        Next
        For counter = 1 To 35
            ' Row labels 1 to 35 read 6 to 40, the same values saved as DBH.
            lblCount = CType(Me.Controls.Item(counter + 20), Label)
            lblCount.Text = Trim(Str(counter + 5))
        Next
    End Sub

    ''' <summary>
    ''' The 16ft choice is shown only in tree mode; the labels are set first, then the grid values
    ''' are swapped.
    ''' </summary>
    Private Sub cmbVolume_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbVolume.SelectedIndexChanged
        '**** change labels based on form changes
        If cmbVolume.SelectedIndex = 0 Then
            cmbLogs.Visible = True
        Else
            cmbLogs.Visible = False
        End If
        Call Labeling()
        Call LoadArray()
    End Sub

    ''' <summary>
    ''' Lets an edit to the name alone still trigger the save prompt on close.
    ''' </summary>
    Private Sub txtDisplayUnitOfMeasure_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDisplayUnitOfMeasure.TextChanged
        '*****
        ' add change just in case only 
        '*****
        bChange = True
    End Sub

    ''' <summary>
    ''' Keeps only digit characters, so "1a2" becomes "12". Writing the cleaned Text raises this
    ''' handler again, and that pass assigns the same text, which ends the recursion. The caret goes
    ''' back to its position before cleaning.
    ''' </summary>
    Private Sub txtXY_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtXY.TextChanged
        Dim i As Integer
        Dim UnitOfMeasureUserDefined As String
        Dim txtValue As String
        Dim txtBox As System.Windows.Forms.TextBox
        Dim iPosition As Integer
        '********************************
        ' put in so only values are numbers
        '********************************
        If bInitial Then Exit Sub
        txtBox = CType(sender, TextBox)
        bChange = True
        txtValue = Trim(txtBox.Text)
        iPosition = txtBox.SelectionStart
        UnitOfMeasureUserDefined = ""
        For i = 1 To Len(txtValue)
            If IsNumeric(Mid(txtValue, i, 1)) Then
                UnitOfMeasureUserDefined = UnitOfMeasureUserDefined & Mid(txtValue, i, 1)
            End If
        Next
        txtBox.Text = UnitOfMeasureUserDefined
        txtBox.SelectionStart = iPosition
    End Sub

    Private Sub cmbLogs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLogs.SelectedIndexChanged
        bChange = True
    End Sub

    ''' <summary>
    ''' Enter moves focus to the next control in Controls order. From the last box, the next index
    ''' equals the count, and subtracting 525 wraps to the first box at 56, so the boxes must be the
    ''' last 525 controls. Keys.Enter is 13, the carriage-return character code.
    ''' </summary>
    Private Sub txtXY_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtXY.KeyPress
        Dim iCounter, iCount As Integer
        Dim txtBox As System.Windows.Forms.textbox
        If Asc(e.KeyChar) <> Keys.Enter Then Exit Sub
        txtBox = CType(sender, TextBox)
        iCounter = Me.Controls.IndexOf(txtBox)
        iCount = Me.Controls.Count
        iCounter = iCounter + 1
        If iCounter >= iCount Then
            iCounter = iCounter - 525
        End If
        Me.Controls.Item(iCounter).Select()
    End Sub

    ''' <summary>
    ''' Refilling the boxes raises TextChanged, which sets bChange, so it is cleared last.
    ''' </summary>
    Private Sub itmReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmReset.Click
        Dim i As Integer
        InitialGrid()
        For i = 0 To 524
            Dim txtXY As System.Windows.Forms.TextBox
            txtXY = CType(Me.Controls.Item(i + 56), TextBox)
            If cmbVolume.SelectedIndex = 0 Then
                txtXY.Text = iTrees(i)
            Else
                txtXY.Text = iLogs(i)
            End If
        Next
        bChange = False
    End Sub

    ''' <summary>
    ''' MsgBox returns 6 for Yes. The display row is saved before the volumes, and if either save
    ''' fails the form stays open. Answering No closes the form and drops the edits.
    ''' </summary>
    Private Sub itmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmClose.Click
        Dim i As Integer
        '*************************************'
        ' asks if you want to save on close   '
        '*************************************'
        If bChange Then
            i = MsgBox("Changes have been made.  Do you wish to save them before continuing?", MsgBoxStyle.YesNo, "Change Notification")
            If i = 6 Then
                If UnitOfMeasureUserDefinedDisplaySaveRtn() Then
                    If Not UnitOfMeasureUserDefinedSaveRtn() Then
                        MsgBox("Error Saving User Defined Unit of Measure", MsgBoxStyle.Critical, "Change Notification")
                        Exit Sub
                    End If
                Else
                    MsgBox("Error Saving User Defined Unit of Measure", MsgBoxStyle.Critical, "Change Notification")
                    Exit Sub
                End If
            End If
        End If
        CallCloseForm()
    End Sub

    Private Sub CallCloseForm()
        Me.Close()
    End Sub
    ''' <summary>
    ''' First copies the visible grid into the current mode's array; the other array already holds
    ''' the other mode from LoadArray. It then rebuilds 1050 rows: 525 tree rows followed by 525 log
    ''' rows, each set row-major by DBH 6 to 40 across the 15 columns.
    ''' </summary>
    Private Function UnitOfMeasureUserDefinedSaveRtn() As Boolean
        Dim dtsRow As DataRow
        Dim counter, ft, iValue, iCounter, iCounter1, iDataCounter, i As Integer
        Dim StandingTree As Boolean
        Dim length As Decimal
        Dim strMessage As String
        UnitOfMeasureUserDefinedSaveRtn = False
        '****
        ' saves the information back to arrays
        '***
        For counter = 0 To 524
            Dim txtXY As System.Windows.Forms.TextBox
            txtXY = CType(Me.Controls.Item(counter + 56), TextBox)
            If Not IsNumeric(txtXY.Text) Then
                ' An empty box becomes "0" so that the Integer conversion below succeeds; the box
                ' shows the change too.
                txtXY.Text = "0"
            End If
            If cmbVolume.SelectedIndex = 0 Then
                iTrees(counter) = txtXY.Text
            Else
                iLogs(counter) = txtXY.Text
            End If
        Next
        ' Rows are removed from the end so the remaining indices stay valid.
        For iCounter1 = dtUnitOfMeasureUserDefined.Rows.Count - 1 To 0 Step -1
            dtUnitOfMeasureUserDefined.Rows.RemoveAt(iCounter1)
        Next
        For iCounter = 1 To 2
            iDataCounter = 0
            If iCounter = 1 Then
                StandingTree = True
            Else
                StandingTree = False
            End If
            For i = 1 To 35
                ' With iDataCounter 16, i is 2 and counter is 2, giving DBH 7 and a length of 1.5
                ' for trees or 7 for logs.
                ft = i + 5
                For counter = 1 To 15
                    If StandingTree Then
                        iValue = iTrees(iDataCounter)
                        Select Case counter
                            Case 1 : length = 1
                            Case 2 : length = 1.5
                            Case 3 : length = 2
                            Case 4 : length = 2.5
                            Case 5 : length = 3
                            Case 6 : length = 3.5
                            Case 7 : length = 4
                            Case 8 : length = 4.5
                            Case 9 : length = 5
                            Case 10 : length = 5.5
                            Case 11 : length = 6
                            Case 12 : length = 6.5
                            Case 13 : length = 7
                            Case 14 : length = 7.5
                            Case 15 : length = 8
                        End Select
                    Else
                        iValue = iLogs(iDataCounter)
                        length = counter + 5
                    End If
                    dtsRow = dtUnitOfMeasureUserDefined.NewRow
                    dtsRow.Item("StandingTree") = StandingTree
                    dtsRow.Item("DBH") = ft
                    dtsRow.Item("Length") = length
                    dtsRow.Item("Volume") = iValue
                    dtUnitOfMeasureUserDefined.Rows.Add(dtsRow)
                    iDataCounter = iDataCounter + 1
                Next counter
            Next i
        Next iCounter
        ' Only an empty message counts as success, and only then is bChange cleared and True
        ' returned.
        strMessage = oIO.UnitOfMeasureUserDefinedSave(dtUnitofMeasureUserDefined)
        If Len(strMessage) > 0 Then
            MsgBox(strMessage, MsgBoxStyle.OKOnly, "Change Notification")
        Else
            bChange = False
            UnitOfMeasureUserDefinedSaveRtn = True
        End If
    End Function


    ''' <summary>
    ''' Replaces the display table with a single row: cmbLogs index 0 stores 16ft as True, and the
    ''' name comes from the text box.
    ''' </summary>
    Private Function UnitOfMeasureUserDefinedDisplaySaveRtn() As Boolean
        Dim dtsRow As DataRow
        Dim iCounter1 As Integer
        Dim strMessage As String
        UnitOfMeasureUserDefinedDisplaySaveRtn = False
        '*********************************
        ' remove all rows deals with only one selected
        '*********************************
        For iCounter1 = dtUnitOfMeasureUserDefinedDisplay.Rows.Count - 1 To 0 Step -1
            dtUnitOfMeasureUserDefinedDisplay.Rows.RemoveAt(iCounter1)
        Next
        dtsRow = dtUnitOfMeasureUserDefinedDisplay.NewRow
        If cmbLogs.SelectedIndex = 0 Then
            dtsRow.Item("16ft") = True
        Else
            dtsRow.Item("16ft") = False
        End If
        dtsRow.Item("DisplayName") = txtDisplayUnitOfMeasure.Text

        dtUnitOfMeasureUserDefinedDisplay.Rows.Add(dtsRow)
        '*********************************
        ' only save row needed
        '*********************************
        strMessage = oIO.UnitOfMeasureUserDefinedDisplaySave(dtUnitOfMeasureUserDefinedDisplay)
        If Len(strMessage) > 0 Then
            MsgBox(strMessage, MsgBoxStyle.OKOnly, "Change Notification")
        Else
            bChange = False
            UnitOfMeasureUserDefinedDisplaySaveRtn = True
        End If

    End Function

    ''' <summary>
    ''' The volumes are saved only if the display save succeeds. InitialGrid then reloads the arrays
    ''' from what was stored, without rewriting the boxes.
    ''' </summary>
    Private Sub itmSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmSave.Click
        ''''*************************
        ' does the database update of all the changed fields
        '****************************
        If UnitOfMeasureUserDefinedDisplaySaveRtn() Then
            ' save user defined
            If UnitOfMeasureUserDefinedSaveRtn() Then
                'reset form and return
                InitialGrid()
                ' Cleared again because InitialGrid's cmbLogs assignment can raise the handler
                ' that sets bChange.
                bChange = False
            End If
        End If
    End Sub

End Class
