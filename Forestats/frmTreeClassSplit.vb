' Lets the user split 100 percent among the timber tree classes and hands the result back to the
' main form as a string such as "1:40;3:60". On load, Initialize builds a bold label and a 0%–100%
' combo for each timber class plus a running total label, then Reset applies the passed split or,
' if it holds no colon, sends the default shares straight back. Each combo change runs CalcTotals,
' which shows the Save item only at exactly 100%, and SaveRtn turns the combos into the string.
' The routines find a class's label and combo by position in Me.Controls, the label at 2·i and the
' combo at 2·i+1.
Option Explicit On 
Public Class frmTreeClassSplit

    ''' <summary>
    ''' Passed unchanged to frmParent.SetTreeClassSplit so the main form knows which split the
    ''' result belongs to.
    ''' </summary>
    Public iSplitIndex As Integer
    ''' <summary>
    ''' Incoming split in class:percent;class:percent form, set before the form loads.
    ''' </summary>
    Public sPassedSplit As String
    ''' <summary>
    ''' Must be set before Load, since Reset can call SaveRtn, which calls SetTreeClassSplit on it.
    ''' </summary>
    Public frmParent As frmMain

    ''' <summary>
    ''' Number of timber classes, and so the number of label/combo pairs each loop walks.
    ''' </summary>
    Private iClasses As Integer
    Private lblClass As System.Windows.Forms.Label
    Private lblTotal As System.Windows.Forms.Label
    Private lblTotalClass As System.Windows.Forms.Label

    Private bAsc As Boolean = True
    Private oIO As New MainIO

    Private WithEvents cmbClass As System.Windows.Forms.ComboBox

    Private Sub frmTreeClassSplit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.TopMost = True

        ' The controls must exist before Reset looks them up by index.
        Me.Initialize()

        'load if data string was passed
        Me.Reset()
    End Sub

    Private Sub Initialize()
        Dim slTimberClasses As New SortedList

        slTimberClasses = oIO.TreeClassesTimberList()
        iClasses = slTimberClasses.Count

        Dim dtTreeClasses As DataTable = oIO.TreeClassesRead()

        Dim drTreeClass As DataRow

        Dim ComboItem As String

        Dim iDefaultPercent, iLastPercent As Integer
        Dim I, J As Integer
        'default combo as an equal share for each class column
        iDefaultPercent = CInt(100 / iClasses)
        ' The last class takes the remainder so the defaults sum to 100: for 3 classes CInt(33.33)
        ' is 33 and the last gets 34; for 8 classes CInt(12.5) rounds to 12 and the last gets 16.
        iLastPercent = 100 - (iDefaultPercent * (iClasses - 1))
        I = 1

        For Each drTreeClass In dtTreeClasses.Rows
            'use for total in timber case. 0% for total in strip/other cases.
            If CBool(drTreeClass("Timber")) Then

                'add label 

                lblClass = New System.Windows.Forms.Label
                ' Reset and SaveRtn read the class ID back from between "Class " and the first
                ' colon, so this format must stay in step with them.
                lblClass.Text = "Class " & drTreeClass("ClassID") & ": " & drTreeClass("Description")
                lblClass.Width = 336
                lblClass.Height = 24
                lblClass.Left = 24
                lblClass.Top = ((I - 1) * 48) + 24
                lblClass.ForeColor = System.Drawing.Color.White
                Dim fontLabel2 As New Font(lblClass.Font, FontStyle.Bold)
                lblClass.Font = fontLabel2
                Me.Controls.Add(lblClass)


                'add combo box 
                cmbClass = New System.Windows.Forms.ComboBox
                cmbClass.Width = 52
                cmbClass.Height = 21
                cmbClass.Left = 368
                cmbClass.Top = ((I - 1) * 48) + 24

                'add 0 - 100% to combo
                For J = 0 To 100
                    ComboItem = Trim(Str(J)) & "%"

                    cmbClass.Items.Add(ComboItem)
                    ' Item index equals the percent, so selecting index J shows J%.
                    If I = iClasses And J = iLastPercent Then cmbClass.SelectedIndex = (J)
                    If ((I <> iClasses) And (J = iDefaultPercent)) Then cmbClass.SelectedIndex = (J)
                Next J
                AddHandler cmbClass.SelectedIndexChanged, AddressOf cmbClass_SelectedIndexChanged
                AddHandler cmbClass.TextChanged, AddressOf cmbClass_TextChanged

                Me.Controls.Add(cmbClass)

                I = (I + 1)
            End If
        Next

        '----- add lable for total of percents-------
        lblTotal = New System.Windows.Forms.Label
        lblTotal.Text = "Total for Classes (Must be 100% to Save): "
        lblTotal.Width = 336
        lblTotal.Height = 24
        lblTotal.Left = 24
        lblTotal.Top = ((I - 1) * 48) + 24
        lblTotal.ForeColor = System.Drawing.Color.White
        Dim fontLabel As New Font(lblTotal.Font, FontStyle.Bold)
        lblTotal.Font = fontLabel
        Me.Controls.Add(lblTotal)

        '----- add lable for total of percents-------
        lblTotalClass = New System.Windows.Forms.Label
        ' Starts at 100% because the default shares sum to 100; CalcTotals overwrites it.
        lblTotalClass.Text = "100%"
        lblTotalClass.Width = 48
        lblTotalClass.Height = 21
        lblTotalClass.Left = 368
        lblTotalClass.Top = ((I - 1) * 48) + 24
        lblTotalClass.ForeColor = System.Drawing.Color.White
        Dim fontLabel3 As New Font(lblTotalClass.Font, FontStyle.Bold)
        lblTotalClass.Font = fontLabel3
        Me.Controls.Add(lblTotalClass)

    End Sub


    Private Sub Reset()

        Dim I, J, K As Integer
        'selects data string and enters in combos accordingly

        ' Every saved piece holds ":", also a split that gives 100% to one class.
        If InStr(sPassedSplit, ":") = 0 Then
            ' With no class:percent piece to apply, the default shares just built are sent to the
            ' main form at once.
            SaveRtn()
            Exit Sub 'use default
        End If

        Dim cmbClass As System.Windows.Forms.ComboBox
        Dim lblClass As System.Windows.Forms.Label

        'clear all combos
        For I = 0 To iClasses - 1
            ' Every combo goes to 0% first so classes missing from the passed string end up with
            ' nothing.
            cmbClass = CType(Me.Controls.Item((I * 2) + 1), System.Windows.Forms.ComboBox)
            cmbClass.SelectedIndex = (0)
        Next


        Dim sPieces() As String
        Dim sClassParts() As String
        Dim sClassPercent As String

        sPieces = Split(sPassedSplit, ";")

        'split classPercent info from sPassedSplit 
        'sPieces(0) is first class info 
        'parse class to get % from class:#% format
        For I = LBound(sPieces) To UBound(sPieces)
            ' Pieces without a colon are skipped; for "2:40;5:60" class 2 gets 40% and class 5
            ' gets 60%.
            If InStr(sPieces(I), ":") > 0 Then
                sClassParts = Split(sPieces(I), ":")

                For J = 0 To iClasses - 1
                    lblClass = CType(Me.Controls.Item(J * 2), System.Windows.Forms.Label)
                    cmbClass = CType(Me.Controls.Item((J * 2) + 1), System.Windows.Forms.ComboBox)

                    K = InStr(lblClass.Text, ":")

                    If K > 0 Then
                        sClassPercent = Mid(lblClass.Text, 1, K - 1)
                        ' Mid from position 6 drops "Class" and Trim drops the space, so "Class 3:
                        ' ..." gives "3".
                        sClassPercent = Trim(Mid(sClassPercent, 6))
                        If Len(sClassPercent) > 0 Then
                            ' IDs compare case-insensitively; a piece naming no class shown
                            ' changes nothing, and a class named twice keeps its last value.
                            If (StrComp(sClassPercent, sClassParts(0), CompareMethod.Text) = 0) Then

                                sClassPercent = (Trim((sClassParts(1))) & "%")
                                ' The percent is matched against item text, so a value outside
                                ' 0–100 or not a whole number selects nothing and leaves 0%.
                                For K = 0 To (cmbClass.Items.Count - 1)
                                    If (StrComp(sClassPercent, CStr(cmbClass.Items.Item(K)), CompareMethod.Text) = 0) Then
                                        cmbClass.SelectedIndex = K
                                    End If
                                Next K

                            End If
                        End If
                    End If
                Next
            End If
        Next


    End Sub

    Private Sub cmbClass_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbClass.SelectedIndexChanged
        CalcTotals()
    End Sub

    Private Sub cmbClass_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbClass.TextChanged
        cmbTextChanged(sender)
        CalcTotals()
    End Sub

    Private Sub CalcTotals()
        ' A run-time error, such as typed text that is not a number, jumps to the end and leaves
        ' the total label and Save item as they were.
        On Error GoTo ErrHandler

        Dim I, iTotal As Integer
        Dim cmbClass As System.Windows.Forms.ComboBox
        iTotal = 0
        For I = 0 To (iClasses - 1)
            cmbClass = CType(Me.Controls.Item((I * 2) + 1), System.Windows.Forms.ComboBox)
            ' Each item ends in "%", so shorter text holds no number; "40%" adds 40.
            If Len(cmbClass.Text) > 1 Then
                iTotal = (iTotal + CInt(Mid(cmbClass.Text, 1, Len(cmbClass.Text) - 1)))
            End If
        Next
        lblTotalClass.text = (Trim(Str(iTotal)) & "%")

        If iTotal = 100 Then
            Me.itmSave.visible = True
        Else
            Me.itmSave.visible = False
        End If

ErrHandler: 'not strictly an error --- lets user work with total
999:
    End Sub

    ''' <summary>
    ''' Autocompletes typed text against the combo's items, taking the caret position as the length
    ''' of the typed prefix.
    ''' </summary>
    Private Sub cmbTextChanged(ByVal sender As Object)

        Dim cmb As System.Windows.Forms.ComboBox
        cmb = CType(sender, System.Windows.Forms.ComboBox)

        Dim sSearch As String = cmb.Text
        Dim iSelStart As Integer = cmb.SelectionStart

        If (iSelStart <> 0) Then
            Dim bFound As Boolean = False
            Dim iCntr As Integer

            For iCntr = 0 To cmb.Items.Count - 1
                If UCase(Mid(CType(cmb.Items.Item(iCntr), String), 1, iSelStart)) = UCase(Mid(sSearch, 1, iSelStart)) Then
                    ' The first item whose leading characters match wins: typing "4" gives "4%",
                    ' then "45" gives "45%", with the caret put back.
                    cmb.Text = CType(cmb.Items.Item(iCntr), String)
                    cmb.SelectionStart = iSelStart
                    bFound = True
                    Exit For
                End If
            Next

            If bFound = False Then
                ' With no match the character before the caret, the one just typed, is removed:
                ' "4x%" with caret 2 becomes "4%" with caret 1.
                cmb.Text = (Mid(sSearch, 1, iSelStart - 1) & Mid(sSearch, iSelStart + 1))
                cmb.SelectionStart = iSelStart - 1
            End If
        End If

    End Sub

    Private Sub itmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the split from the combos and passes it to the main form; the total isn't checked
    ''' here, since Save shows only at 100% and the defaults sum to 100.
    ''' </summary>
    Private Sub SaveRtn()
        Dim sSplit As String
100:
        ' A run-time error before the hand-off ends the routine without sending anything.
        On Error GoTo ErrHandler
110:
200:
        Dim I, iSelIndex As Integer
        Dim cmbClass As System.Windows.Forms.ComboBox
        Dim lblClass As System.Windows.Forms.Label
        Dim sClassPercent As String

        For I = 0 To (iClasses - 1)
            lblClass = CType(Me.Controls.Item(I * 2), System.Windows.Forms.Label)
            cmbClass = CType(Me.Controls.Item((I * 2) + 1), System.Windows.Forms.ComboBox)
            If Len(cmbClass.Text) > 1 Then
                iSelIndex = InStr(lblClass.Text, ":")
                If iSelIndex > 0 Then
                    sClassPercent = Mid(lblClass.Text, 1, iSelIndex - 1)
                    sClassPercent = Trim(Mid(sClassPercent, 6))
                    If Len(sClassPercent) > 0 Then
                        sClassPercent = sClassPercent & ":"
                        iSelIndex = CInt(Mid(cmbClass.Text, 1, Len(cmbClass.Text) - 1))
                        ' Classes at 0% are left out, so 40%, 0%, 60% for classes 1, 2, 3 gives
                        ' "1:40;3:60".
                        If iSelIndex > 0 Then
                            sSplit = sSplit & sClassPercent & Trim(Str(iSelIndex)) & ";" 'appends to previous and formats
                        End If
                    End If
                End If
            End If
        Next

210:
        If Len(sSplit) > 0 Then
            ' Drops the trailing semicolon; when every class is 0% nothing is sent.
            sSplit = Mid(sSplit, 1, Len(sSplit) - 1)
220:
            frmParent.SetTreeClassSplit(iSplitIndex, sSplit)
        End If

ErrHandler:
999:
    End Sub

    Private Sub itmSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmSave.Click
        SaveRtn()
        Me.Close()
    End Sub


End Class
