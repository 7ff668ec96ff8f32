' Builds and manages a grid of tree records on pnlTrees. Each row is nine controls added in a
' fixed order: insert button, species combo, DBH, length, class combo, quantity, ten-year, remove
' button and a hidden class-split box. The routines find a row's controls by arithmetic on
' pnlTrees.Controls: zero-based row r starts at index r*9 and each field keeps its offset, so
' changing the order of the Add*Column calls breaks the lookups. TreesPopulate fills rows from
' dtTrees, Enter in a text field moves to or creates the next row, and Insert shifts rows down to
' open a blank one. Selecting the Split class opens frmTreeClassSplit with the hidden box's index,
' SetTreeClassSplit writes a string back by such an index, and bTreePopulate holds that dialog
' back while code rather than the user sets classes.
Option Strict Off
Option Explicit On
Imports Infragistics.Win.UltraWinTabControl
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Windows.Forms
Imports System.Data.OleDb

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends one row: raises iRow, adds the nine controls at height iYLoc in the offset order the
    ''' rest of the file relies on, then moves iYLoc down for the next row. From the second row on,
    ''' species and class are carried over from the row above.
    ''' </summary>
    Private Sub TreesAddColumn()
        iRow = iRow + 1
        AddInsertColumn()
        AddSpeciesColumn()
        AddTreeDBHColumn()
        AddTreeLengthColumn()
        AddClassColumn()
        AddTreeQuantityColumn()
        AddTreeTenYearColumn()
        AddRemoveColumn()
        AddTreeClassSplitColumn()

        iYLoc = iYLoc + iYInc
        If iRow > 1 Then
            Dim cmbSpeciesOld As ComboBox
            Dim cmbSpeciesNew As ComboBox
            Dim cmbOld As ComboBox
            Dim cmbNew As ComboBox
            Dim iOld As Integer
            Dim iNew As Integer

            ' iRow already holds the new count, so the previous row starts at (iRow-2)*9; with
            ' iRow 3 the old species and class combos are at 10 and 13, and the new ones at 19 and
            ' 22.
            iOld = (iRow - 2) * 9       'Get old control positions
            cmbSpeciesOld = pnlTrees.Controls.Item(iOld + 1)
            cmbOld = pnlTrees.Controls.Item(iOld + 4)

            iNew = (iRow - 1) * 9       'Get new control positions
            cmbSpeciesNew = pnlTrees.Controls.Item(iNew + 1)
            cmbNew = pnlTrees.Controls.Item(iNew + 4)

            cmbSpeciesNew.Text = cmbSpeciesOld.Text     'Set species to palce
            ' A Split class is not copied, because the split detail lives in the old row's hidden
            ' box; Split in the new row would mean a split with no data, so the first class is
            ' chosen instead.
            If StrComp(cmbOld.Text, "Split", CompareMethod.Text) = 0 Then
                cmbNew.SelectedIndex = 0
            Else
                cmbNew.Text = cmbOld.Text 'Set class to place
            End If

        End If
        bChange = True
    End Sub
    ''' <summary>
    ''' Adds one row per dtTrees record after any rows already on the panel and fills it.
    ''' bTreePopulate stays True for the whole loop so that setting the class combos does not open
    ''' the split dialog.
    ''' </summary>
    Private Sub TreesPopulate()
        Dim i As Integer
        Dim iPos As Integer
        Dim oSpecies As ComboBox
        Dim oClass As ComboBox
        Dim oDBH As TextBox
        Dim oLength As TextBox
        Dim oQuantity As TextBox
        Dim oTenYear As TextBox
        Dim oSplit As TextBox

        bTreePopulate = True
        For i = 0 To dtTrees.Rows.Count - 1
            TreesAddColumn()
            ' TreesAddColumn has just raised iRow, so this is the start index of the row it added.
            iPos = (iRow - 1) * 9

            oSpecies = pnlTrees.Controls.Item(iPos + 1)
            oDBH = pnlTrees.Controls.Item(iPos + 2)
            oLength = pnlTrees.Controls.Item(iPos + 3)
            oClass = pnlTrees.Controls.Item(iPos + 4)
            oQuantity = pnlTrees.Controls.Item(iPos + 5)
            oTenYear = pnlTrees.Controls.Item(iPos + 6)
            oSplit = pnlTrees.Controls.Item(iPos + 8)

            oSpecies.Text = dtTrees.Rows(i).Item("SpeciesCode")
            oDBH.Text = dtTrees.Rows(i).Item("DBH")
            oLength.Text = dtTrees.Rows(i).Item("Length")
            ' ClassID decides what the class combo shows: a value containing ";" shows "Split",
            ' one containing ":" shows the part before the first colon (e.g. "B:2" shows "B"),
            ' anything else shows as is. iPos is reused here and no longer holds the row start.
            iPos = InStr(dtTrees.Rows(i).Item("ClassID"), ";")
            If iPos > 0 Then
                oClass.Text = "Split"
            Else
                iPos = InStr(dtTrees.Rows(i).Item("ClassID"), ":")
                If iPos > 0 Then
                    oClass.Text = Mid(dtTrees.Rows(i).Item("ClassID"), 1, iPos - 1)
                Else
                    oClass.Text = dtTrees.Rows(i).Item("ClassID")
                End If
            End If
            oQuantity.Text = dtTrees.Rows(i).Item("Quantity")
            ' A null TenYear is shown as an empty box rather than assigned directly.
            If IsDBNull(dtTrees.Rows(i).Item("TenYear")) Then
                oTenYear.Text = ""
            Else
                oTenYear.Text = dtTrees.Rows(i).Item("TenYear")
            End If
            ' The hidden box keeps the whole ClassID, so split detail is not lost when the combo
            ' shows only part of it.
            oSplit.Text = dtTrees.Rows(i).Item("ClassID")
        Next

        bTreePopulate = False
    End Sub
    ''' <summary>
    ''' Insert button at offset 0. btnInsert_Click finds its row from the sender's panel index, so
    ''' the btnInsert field only refers to the most recent button.
    ''' </summary>
    Private Sub AddInsertColumn()
        btnInsert = New Button

        btnInsert.Text = "Insert-->"
        btnInsert.TextAlign = ContentAlignment.MiddleLeft
        btnInsert.Size = New Size(80, 20)
        btnInsert.Location = New Point(8, iYLoc)
        btnInsert.TabIndex = iTabIndex
        btnInsert.BackColor = Color.LightGray

        AddHandler btnInsert.Click, AddressOf btnInsert_Click
        pnlTrees.Controls.Add(btnInsert)
        iTabIndex = iTabIndex + 1

        bChange = True

    End Sub
    ''' <summary>
    ''' Species combo at offset 1, filled with the values of oIO.SpeciesList in the list's key
    ''' order, with iIndexSpecies selected at first. Backgrounds alternate colEven and colOdd by
    ''' iRow parity here and in the other column builders.
    ''' </summary>
    Private Sub AddSpeciesColumn()
        Dim slSpecies As SortedList

        cmbSpecies = New ComboBox
        slSpecies = New SortedList
        slSpecies = oIO.SpeciesList()
        For i As Integer = 0 To slSpecies.Count - 1
            cmbSpecies.Items.Add(slSpecies.GetByIndex(i))
        Next
        ' The selection is made before the handlers are attached, so it raises no
        ' cmbSpecies_TextChanged.
        cmbSpecies.SelectedIndex = iIndexSpecies
        cmbSpecies.AllowDrop = True
        cmbSpecies.DropDownStyle = ComboBoxStyle.DropDown
        cmbSpecies.Location = New Point(129, iYLoc)
        cmbSpecies.Size = New Size(96, 21)
        cmbSpecies.TabIndex = iTabIndex
        If iRow Mod 2 = 0 Then
            cmbSpecies.BackColor = colEven
        Else
            cmbSpecies.BackColor = colOdd
        End If
        cmbSpecies.Select(0, 0)

        AddHandler cmbSpecies.TextChanged, AddressOf cmbSpecies_TextChanged
        AddHandler cmbSpecies.KeyPress, AddressOf cmbSpecies_KeyPress
        pnlTrees.Controls.Add(cmbSpecies)
        iTabIndex = iTabIndex + 1

    End Sub
    ''' <summary>
    ''' DBH box at offset 2, up to 6 characters; Enter moves to the same field in the next row.
    ''' </summary>
    Private Sub AddTreeDBHColumn()
        txtTreeDBH = New TextBox
        txtTreeDBH.TextAlign = HorizontalAlignment.Right
        txtTreeDBH.Size = New Size(45, 20)
        txtTreeDBH.Location = New Point(255, iYLoc)
        txtTreeDBH.TabIndex = iTabIndex
        txtTreeDBH.MaxLength = 6
        If iRow Mod 2 = 0 Then
            txtTreeDBH.BackColor = colEven
        Else
            txtTreeDBH.BackColor = colOdd
        End If
        AddHandler txtTreeDBH.KeyPress, AddressOf txtTreeDBH_KeyPress
        pnlTrees.Controls.Add(txtTreeDBH)
        iTabIndex = iTabIndex + 1
    End Sub
    ''' <summary>
    ''' Length box at offset 3, up to 6 characters, handled like DBH.
    ''' </summary>
    Private Sub AddTreeLengthColumn()
        txtTreeLength = New TextBox
        txtTreeLength.TextAlign = HorizontalAlignment.Right
        txtTreeLength.Size = New Size(45, 20)
        txtTreeLength.Location = New Point(318, iYLoc)
        txtTreeLength.TabIndex = iTabIndex
        txtTreeLength.MaxLength = 6
        If iRow Mod 2 = 0 Then
            txtTreeLength.BackColor = colEven
        Else
            txtTreeLength.BackColor = colOdd
        End If
        AddHandler txtTreeLength.KeyPress, AddressOf txtTreeLength_KeyPress
        pnlTrees.Controls.Add(txtTreeLength)
        iTabIndex = iTabIndex + 1

    End Sub

    ''' <summary>
    ''' Class combo at offset 4. Its list depends on chkPropTimber, and only the timber list gets
    ''' "Split" appended at the end, so the same iIndexClass can pick a different class in the two
    ''' modes.
    ''' </summary>
    Private Sub AddClassColumn()
        Dim slClasses As SortedList

        cmbClass = New ComboBox
        slClasses = New SortedList
        If chkPropTimber.Checked Then
            slClasses = oIO.TreeClassesTimberList()
        Else
            slClasses = oIO.TreeClassesNonTimberList()
        End If
        For i As Integer = 0 To slClasses.Count - 1
            cmbClass.Items.Add(CType(slClasses.GetByIndex(i), String))
        Next
        If chkPropTimber.Checked Then
            cmbClass.Items.Add("Split")
        End If
        ' A default that lands on Split falls back to the first item, so a new row never starts as
        ' a split.
        If StrComp(cmbClass.Items(iIndexClass), "Split", CompareMethod.Text) = 0 Then
            cmbClass.SelectedIndex = 0
        Else
            cmbClass.SelectedIndex = iIndexClass
        End If

        cmbClass.AllowDrop = True
        cmbClass.DropDownStyle = ComboBoxStyle.DropDown
        cmbClass.Location = New Point(388, iYLoc)
        cmbClass.Size = New Size(47, 21)
        cmbClass.TabIndex = iTabIndex
        If iRow Mod 2 = 0 Then
            cmbClass.BackColor = colEven
        Else
            cmbClass.BackColor = colOdd
        End If
        cmbClass.Select(0, 0)

        ' The handlers are attached only after the initial selection, so building a row does not
        ' run LoadTreeClassSplit.
        AddHandler cmbClass.SelectedIndexChanged, AddressOf cmbClass_SelectedIndexChange
        AddHandler cmbClass.Enter, AddressOf cmbClass_Enter
        AddHandler cmbClass.TextChanged, AddressOf cmbClass_TextChanged
        AddHandler cmbClass.KeyPress, AddressOf cmbClass_KeyPress
        pnlTrees.Controls.Add(cmbClass)
        iTabIndex = iTabIndex + 1
    End Sub
    ''' <summary>
    ''' Quantity box at offset 5, starting at "1" with up to 4 characters.
    ''' </summary>
    Private Sub AddTreeQuantityColumn()
        txtTreeQuantity = New TextBox
        txtTreeQuantity.TextAlign = HorizontalAlignment.Right
        txtTreeQuantity.Size = New Size(45, 20)
        txtTreeQuantity.Location = New Point(461, iYLoc)
        txtTreeQuantity.TabIndex = iTabIndex
        txtTreeQuantity.Text = "1"
        txtTreeQuantity.MaxLength = 4
        If iRow Mod 2 = 0 Then
            txtTreeQuantity.BackColor = colEven
        Else
            txtTreeQuantity.BackColor = colOdd
        End If
        AddHandler txtTreeQuantity.KeyPress, AddressOf txtTreeQuantity_KeyPress
        pnlTrees.Controls.Add(txtTreeQuantity)
        iTabIndex = iTabIndex + 1

    End Sub
    ''' <summary>
    ''' Ten-year box at offset 6, up to 20 characters.
    ''' </summary>
    Private Sub AddTreeTenYearColumn()
        txtTreeTenYear = New TextBox
        txtTreeTenYear.TextAlign = HorizontalAlignment.Right
        txtTreeTenYear.Size = New Size(45, 20)
        txtTreeTenYear.Location = New Point(534, iYLoc)
        txtTreeTenYear.TabIndex = iTabIndex
        txtTreeTenYear.MaxLength = 20
        If iRow Mod 2 = 0 Then
            txtTreeTenYear.BackColor = colEven
        Else
            txtTreeTenYear.BackColor = colOdd
        End If
        AddHandler txtTreeTenYear.KeyPress, AddressOf txtTreeTenYear_KeyPress
        pnlTrees.Controls.Add(txtTreeTenYear)
        iTabIndex = iTabIndex + 1
    End Sub
    ''' <summary>
    ''' Remove button at offset 7.
    ''' </summary>
    Private Sub AddRemoveColumn()
        btnRemove = New Button

        btnRemove.Text = "<--Remove"
        btnRemove.TextAlign = ContentAlignment.MiddleLeft
        btnRemove.Size = New Size(80, 20)
        btnRemove.Location = New Point(607, iYLoc)
        btnRemove.TabIndex = iTabIndex
        btnRemove.BackColor = Color.LightGray
        AddHandler btnRemove.Click, AddressOf btnRemove_Click
        pnlTrees.Controls.Add(btnRemove)
        iTabIndex = iTabIndex + 1
        bChange = True
    End Sub

    ''' <summary>
    ''' Hidden box at offset 8 holding the full ClassID or split string. It takes no tab index and
    ''' is skipped when tabbing.
    ''' </summary>
    Private Sub AddTreeClassSplitColumn()
        txtTreeClassSplit = New TextBox
        txtTreeClassSplit.TextAlign = HorizontalAlignment.Right
        txtTreeClassSplit.Size = New Size(96, 20)
        txtTreeClassSplit.Location = New Point(700, iYLoc)
        txtTreeClassSplit.TabStop = False
        txtTreeClassSplit.ReadOnly = True
        txtTreeClassSplit.MaxLength = 255
        txtTreeClassSplit.Visible = False

        If iRow Mod 2 = 0 Then
            txtTreeClassSplit.BackColor = colEven
        Else
            txtTreeClassSplit.BackColor = colOdd
        End If
        pnlTrees.Controls.Add(txtTreeClassSplit)
    End Sub
    ''' <summary>
    ''' Handles Enter in a text field, given its panel index. Int(iFieldIndex / 9) is the zero-based
    ''' row: index 20, the third row's DBH, gives row 2. If iRow is 3 that is the last row, so a row
    ''' is added before focus moves to index 29, the fourth row's DBH.
    ''' </summary>
    Private Sub ProcessEnter(ByVal iFieldIndex As Integer)
        Dim iCol As Integer

        iCol = Int(iFieldIndex / 9)

        If iCol + 1 = iRow Then
            TreesAddColumn()
        End If

        ' Adding 9 keeps the same offset, so focus stays in the same column.
        pnlTrees.Controls.Item(iFieldIndex + 9).Select()

    End Sub

    Private Sub cmbClass_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbClass.KeyPress
        cmbKeyPress(sender, e)
    End Sub

    Private Sub cmbClass_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbClass.TextChanged
        cmbTextChanged(sender)
    End Sub

    ''' <summary>
    ''' Opens the split dialog when the sending class combo has Split selected. The caption names
    ''' the row's species, and the dialog receives the hidden box's current text and panel index.
    ''' </summary>
    Private Sub LoadTreeClassSplit(ByVal sender As Object)
        Dim cmbClass As ComboBox
        Dim iPos As Integer
        Dim sCap As String
        Dim txtSplit As TextBox
        Dim sSplit As String

        ' Any error in the lookup below, for instance Items(-1) when typed text matches no item,
        ' ends the method without a dialog.
        On Error GoTo ErrHandler

100:    If bTreePopulate = True Then Exit Sub

110:    cmbClass = CType(sender, ComboBox)

200:    If StrComp(cmbClass.Items(cmbClass.SelectedIndex), "Split", CompareMethod.Text) = 0 Then
210:        iPos = pnlTrees.Controls.IndexOf(cmbClass)
            ' Offset 4 minus 3 is offset 1, the species combo; e.g. a class combo at 22 gives 19,
            ' and adding 7 later gives 26, that row's hidden box.
            iPos = iPos - 3
            sCap = "Tree Class Split"
220:        If iPos >= 0 Then
                Dim cmbSpecies As ComboBox

                cmbSpecies = pnlTrees.Controls.Item(iPos)
                sCap = sCap & " for " & cmbSpecies.Text
            End If
230:        iPos = iPos + 7


            txtSplit = pnlTrees.Controls.Item(iPos)
            sSplit = Trim(txtSplit.Text)

300:        On Error GoTo ErrorHandler
            ' The existing frmTreeClassSplit is reused; if setting it up or showing it fails, for
            ' example when the field is Nothing, ErrorHandler below builds a new one with the same
            ' settings.
            Me.frmTreeClassSplit.Text = sCap
            ' iSplitIndex is the panel index of the hidden box, the kind of index
            ' SetTreeClassSplit takes.
            Me.frmTreeClassSplit.iSplitIndex = iPos
            Me.frmTreeClassSplit.sPassedSplit = sSplit
            Me.frmTreeClassSplit.frmParent = Me
            Me.frmTreeClassSplit.ShowInTaskbar = False

            frmTreeClassSplit.Show()
            frmTreeClassSplit.TopMost = True

            frmTreeClassSplit.BringToFront()
            Exit Sub
ErrorHandler:
            ' Errors from here on end the method without another attempt. GoTo -1 ends the handling
            ' of the first error, so that ErrHandler catches a second one.
            On Error GoTo -1
            On Error GoTo ErrHandler
            ' The replacement form gets the same caption, index, current split text and parent as
            ' the first attempt.
            frmTreeClassSplit = New frmTreeClassSplit

            frmTreeClassSplit.Text = sCap
            Me.frmTreeClassSplit.iSplitIndex = iPos
            Me.frmTreeClassSplit.sPassedSplit = sSplit
            Me.frmTreeClassSplit.frmParent = Me
            Me.frmTreeClassSplit.ShowInTaskbar = False

            frmTreeClassSplit.Show()
            frmTreeClassSplit.TopMost = True

        End If
ErrHandler:
999:
    End Sub
    ''' <summary>
    ''' Writes a split string into the text box at panel index iIndex, which is the hidden box of
    ''' the row whose index was given as iSplitIndex.
    ''' </summary>
    Public Sub SetTreeClassSplit(ByVal iIndex As Integer, ByVal sSplit As String)
        Dim oText As TextBox

        oText = pnlTrees.Controls.Item(iIndex)
        oText.Text = sSplit

    End Sub
    ''' <summary>
    ''' Any class selection marks the grid changed and may open the split dialog.
    ''' </summary>
    Private Sub cmbClass_SelectedIndexChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbClass.SelectedIndexChanged
        bChange = True
        LoadTreeClassSplit(sender)
    End Sub
    ''' <summary>
    ''' Entering a combo already set to Split reopens the dialog, so an existing split can be edited
    ''' without selecting it again.
    ''' </summary>
    Private Sub cmbClass_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbClass.Enter
        LoadTreeClassSplit(sender)
    End Sub
    Private Sub cmbSpecies_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbSpecies.KeyPress
        cmbKeyPress(sender, e)
    End Sub
    Private Sub cmbSpecies_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSpecies.TextChanged
        cmbTextChanged(sender)
    End Sub

    ''' <summary>
    ''' Any key marks the grid changed; Enter passes this box's panel index to ProcessEnter.
    ''' </summary>
    Private Sub txtTreeDBH_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTreeDBH.KeyPress
        Dim iFieldIndex As Integer
        Dim objTextBox As TextBox
        bChange = True
        If Asc(e.KeyChar) = Keys.Enter Then
            objTextBox = CType(sender, TextBox)
            iFieldIndex = pnlTrees.Controls.IndexOf(objTextBox)
            ProcessEnter(iFieldIndex)
        End If
    End Sub

    ''' <summary>
    ''' Same handling as DBH, for the length column.
    ''' </summary>
    Private Sub txtTreeLength_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTreeLength.KeyPress
        Dim iFieldIndex As Integer
        Dim objTextBox As TextBox
        bChange = True
        If Asc(e.KeyChar) = Keys.Enter Then
            objTextBox = CType(sender, TextBox)
            iFieldIndex = pnlTrees.Controls.IndexOf(objTextBox)
            ProcessEnter(iFieldIndex)
        End If
    End Sub

    ''' <summary>
    ''' Same handling as DBH, for the quantity column.
    ''' </summary>
    Private Sub txtTreeQuantity_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTreeQuantity.KeyPress
        Dim iFieldIndex As Integer
        Dim objTextBox As TextBox
        bChange = True
        If Asc(e.KeyChar) = Keys.Enter Then
            objTextBox = CType(sender, TextBox)
            iFieldIndex = pnlTrees.Controls.IndexOf(objTextBox)
            ProcessEnter(iFieldIndex)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other three text fields, keys here do not set bChange.
    ''' </summary>
    Private Sub txtTreeTenYear_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTreeTenYear.KeyPress
        Dim iFieldIndex As Integer
        Dim objTextBox As TextBox
        If Asc(e.KeyChar) = Keys.Enter Then
            objTextBox = CType(sender, TextBox)
            iFieldIndex = pnlTrees.Controls.IndexOf(objTextBox)
            ProcessEnter(iFieldIndex)
        End If
    End Sub


    ''' <summary>
    ''' Opens a blank row at the clicked button's row by adding a row at the end and shifting every
    ''' row from the clicked one down by one.
    ''' </summary>
    Private Sub btnInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' These locals hide the form fields of the same names, so the fields keep referring to the
        ' last row's controls.
        Dim btnInsert As Button
        Dim cmbClass As ComboBox
        Dim txtTreeDBH As TextBox
        Dim txtTreeLength As TextBox
        Dim txtTreeQuantity As TextBox
        Dim txtTreeTenYear As TextBox
        Dim txtTreeClassSplit As TextBox
        Dim iCol As Integer
        Dim iPosNew As Integer
        Dim iPosOld As Integer

        TreesAddColumn()        'Add new record row
        btnInsert = CType(sender, Button)
        ' Int rounds down, so a button not found in the panel (IndexOf -1) gives -1 and is
        ' rejected; otherwise this is the zero-based row.
        iCol = Int(pnlTrees.Controls.IndexOf(btnInsert) / 9)

        If iCol < 0 Then Exit Sub

        ' As in TreesPopulate, no split dialog opens while classes are shifted down a row.
        bTreePopulate = True
        'Old to New
        For i As Integer = iRow - 1 To iCol + 1 Step -1
            ' The loop runs upward from the last row, copying row i-1 into row i, so each row is
            ' copied before it is overwritten. With three rows and Insert on the second (iCol 1),
            ' iRow becomes 4, then row 2 goes to 3 and row 1 to 2. Only texts move; the buttons
            ' stay put.
            iPosOld = (i - 1) * 9
            Dim cmbSpeciesOld As ComboBox
            Dim cmbOld As ComboBox
            Dim txtDBHOld As TextBox
            Dim txtLenOld As TextBox
            Dim txtQtyOld As TextBox
            Dim txtTenOld As TextBox
            Dim txtSplitOld As TextBox

            Dim cmbSpeciesNew As ComboBox
            Dim cmbNew As ComboBox
            Dim txtDBHNew As TextBox
            Dim txtLenNew As TextBox
            Dim txtQtyNew As TextBox
            Dim txtTenNew As TextBox
            Dim txtSplitNew As TextBox

            cmbSpeciesOld = pnlTrees.Controls.Item(iPosOld + 1)
            txtDBHOld = pnlTrees.Controls.Item(iPosOld + 2)
            txtLenOld = pnlTrees.Controls.Item(iPosOld + 3)
            cmbOld = pnlTrees.Controls.Item(iPosOld + 4)
            txtQtyOld = pnlTrees.Controls.Item(iPosOld + 5)
            txtTenOld = pnlTrees.Controls.Item(iPosOld + 6)
            txtSplitOld = pnlTrees.Controls.Item(iPosOld + 8)


            iPosNew = i * 9       'Get new control positions
            cmbSpeciesNew = pnlTrees.Controls.Item(iPosNew + 1)
            txtDBHNew = pnlTrees.Controls.Item(iPosNew + 2)
            txtLenNew = pnlTrees.Controls.Item(iPosNew + 3)
            cmbNew = pnlTrees.Controls.Item(iPosNew + 4)
            txtQtyNew = pnlTrees.Controls.Item(iPosNew + 5)
            txtTenNew = pnlTrees.Controls.Item(iPosNew + 6)
            txtSplitNew = pnlTrees.Controls.Item(iPosNew + 8)

            cmbSpeciesNew.Text = cmbSpeciesOld.Text
            cmbNew.Text = cmbOld.Text
            txtDBHNew.Text = txtDBHOld.Text
            txtLenNew.Text = txtLenOld.Text
            txtQtyNew.Text = txtQtyOld.Text
            txtTenNew.Text = txtTenOld.Text
            txtSplitNew.Text = txtSplitOld.Text
        Next
        bTreePopulate = False


        ' The clicked row is cleared except for species, which keeps its value; quantity goes back
        ' to "1" as in a new row.
        iPosOld = iCol * 9
        txtTreeDBH = pnlTrees.Controls.Item(iPosOld + 2)
        txtTreeLength = pnlTrees.Controls.Item(iPosOld + 3)
        cmbClass = pnlTrees.Controls.Item(iPosOld + 4)
        txtTreeQuantity = pnlTrees.Controls.Item(iPosOld + 5)
        txtTreeTenYear = pnlTrees.Controls.Item(iPosOld + 6)
        txtTreeClassSplit = pnlTrees.Controls.Item(iPosOld + 8)

        txtTreeDBH.Text = ""
        txtTreeLength.Text = ""
        txtTreeQuantity.Text = "1"
        txtTreeTenYear.Text = ""
        ' A Split class falls back to the first item and its hidden split text is cleared, so the
        ' blank row carries no split.
        If StrComp(cmbClass.Text, "Split", CompareMethod.Text) = 0 Then
            cmbClass.SelectedIndex = 0
        End If

        txtTreeClassSplit.Text = ""

        bChange = True
    End Sub
End Class
