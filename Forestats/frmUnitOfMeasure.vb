' Shows and edits one stored unit-of-measure setting, a metric flag and a formula choice, through
' MainIO. UnitOfMeasureReset reads the first row of the table and fills the list and check box
' from it; SaveRtn writes both controls back into that same row and hands it to UnitOfMeasureSave.
' bChange records edits made since the last reset, so Close can ask before discarding them.
Option Strict Off
Option Explicit On 

Public Class frmUnitOfMeasure

    Dim frmUserDefined As frmUnitofMeasureUserDefined = New frmUnitofMeasureUserDefined()
	Dim bChange As Boolean
	Dim dtUnitOfMeasure As DataTable = New DataTable
	Dim drUnitOfMeasure As DataRow
	Dim oIO As MainIO = New MainIO

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub frmUnitOfMeasure_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        bChange = False
        UnitOfMeasureReset()

    End Sub
    Private Sub UnitOfMeasureReset()
        Dim i As Int32
        Dim oList As ArrayList = New ArrayList
        dtUnitOfMeasure = oIO.UnitOfMeasureRead()
        ' If the table has no rows this raises an error, and it does so before the On Error Resume
        ' Next below takes effect.
        drUnitOfMeasure = dtUnitOfMeasure.Rows(0)

        lstFormula.Items.Clear()
        oList = oIO.UnitOfMeasureList()
        For i = 0 To oList.Count - 1
            lstFormula.Items.Add(oList.Item(i))
        Next

        chkMetric.ThreeState = False
        If drUnitOfMeasure("Metric") Then
            chkMetric.Checked = True
        Else
            chkMetric.Checked = False
        End If

        ' From here on, errors are skipped: a stored code larger than the list count makes the
        ' SelectedIndex assignment fail and leaves no entry selected, since Clear reset it to -1.
        On Error Resume Next
        i = 0
        ' FormulaCode is one-based while list indexes are zero-based, so code 3 selects index 2; a
        ' non-numeric code selects the first entry.
        If IsNumeric(drUnitOfMeasure("FormulaCode")) Then
            i = drUnitOfMeasure("FormulaCode")
            i = i - 1
        Else
            i = 0
        End If
        lstFormula.SelectedIndex = i
        ' Setting the check box and selection above fires their change handlers, which set
        ' bChange, so it is cleared again here.
        bChange = False
    End Sub

    Private Sub lstFormula_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFormula.SelectedIndexChanged
        bChange = True
    End Sub
    Private Sub chkMetric_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkMetric.CheckedChanged
        bChange = True
    End Sub
    Private Sub SaveRtn()
        Dim iFormula As Integer
        Dim strMsg As String

        ' With nothing selected, -1 + 1 stores FormulaCode 0.
        iFormula = lstFormula.SelectedIndex
        iFormula = iFormula + 1
        drUnitOfMeasure("FormulaCode") = iFormula

        drUnitOfMeasure("Metric") = chkMetric.Checked

        strMsg = oIO.UnitOfMeasureSave(drUnitOfMeasure)
        ' An empty message means the save succeeded; any other text is shown, and the form stays
        ' open with bChange still set.
        If Len(strMsg) = 0 Then
            CallCloseForm()
        Else
            MsgBox(strMsg, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Change Notification")
        End If
    End Sub

    Private Sub CallCloseForm()
        Close()

    End Sub
    Private Sub itmSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles itmSave.Click

        SaveRtn()

    End Sub

    Private Sub itmReset_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles itmReset.Click

        UnitOfMeasureReset()

    End Sub

    Private Sub itmClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles itmClose.Click
        Dim iAnswer As Integer

        If bChange Then
            iAnswer = MsgBox("Changes have been made.  Do you wish to save them before continuing?", MsgBoxStyle.YesNo, "Change Notification")
            If iAnswer = MsgBoxResult.Yes Then
                ' SaveRtn closes the form itself, and only when the save succeeds.
                SaveRtn()
                Exit Sub
            End If
        End If

        CallCloseForm()

    End Sub

    Private Sub btnUserDefined_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnUserDefined.Click
        On Error GoTo L0

        ' Once this form has been closed and disposed, Show raises an error and control jumps to
        ' L0, which builds a new instance.
        frmUserDefined.Show()
        frmUserDefined.TopMost = True
        frmUserDefined.BringToFront()
        Exit Sub

L0:
        On Error GoTo 0
        frmUserDefined = New frmUnitofMeasureUserDefined()
        frmUserDefined.Show()
        frmUserDefined.TopMost = True
    End Sub


    ''' <summary>
    ''' Every activation without unsaved changes rereads the stored setting and clears bChange.
    ''' </summary>
    Private Sub frmUnitOfMeasure_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If Not bChange Then UnitOfMeasureReset()
    End Sub
End Class
