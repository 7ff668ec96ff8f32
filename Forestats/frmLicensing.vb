'*************************************************************************************
' Descrip   : Form used for the validation of a local license.
'*************************************************************************************
Option Explicit On 

Imports System.Math

Partial Public Class frmLicensing
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Shows the local license state and accepts a key code. On load, Reset reads a sorted list
	''' from MainIO.LicenseInfo, fills the install date, serial number and key fields, and then
	''' either locks the form as licensed or shows the trial days left. The check button writes the
	''' typed key into the first row returned by LicenseRead, saves that row through LicenseSave,
	''' and then calls Reset so the form shows the state after the new key.
	''' </summary>
	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
	End Sub

#Region " Local IO Code "
    Private oIO As MainIO = New MainIO
#End Region

#Region " Local Form Methods "

	Private Sub frmLicensing_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Reset()
	End Sub

	Private Sub Reset()
        Dim oLibrary As New SortedList


        AcceptButton = btnCheck

        lblInstructions.Text = "ForeSTats can be used for up to 60 days before a license key must be entered.  " & _
                                "If a license key is needed, please visit Birchwood Software's website at " & _
                                "http://www.birchwoodsoftware.example/ to obtain the key.  " & ControlChars.CrLf & ControlChars.CrLf & _
                                "Local information will be prompted for when obtaining the license key."

        oLibrary = oIO.LicenseInfo()

        txtInstallationDate.Text = oLibrary.Item("InstallDate")
        txtLocal.Text = oLibrary.Item("SerialNumber")
        txtKeycode.Text = oLibrary.Item("Keycode")

        ' The ValidKey entry is used directly as a Boolean.
        If oLibrary.Item("ValidKey") Then
            btnCheck.Visible = False
            txtKeycode.ReadOnly = True
            lblLicensed.Text = "Licensed for production use"
        Else
            ' DateDiff with a day interval counts day boundaries crossed since the install date,
            ' so the stored InstallDate must be convertible by CDate.
            Dim numdays As Int32 = DateDiff(DateInterval.Day, CDate(oLibrary.Item("InstallDate")), Now)

            ' For example, 45 days since install gives 15 days left, day 60 gives 0 days left
            ' (still a trial), and day 61 gives -1 (expired).
            numdays = 60 - numdays

            If numdays < 0 Then
                lblLicensed.Text = "Trial license has expired"
            Else
                lblLicensed.Text = Trim(Str(numdays)) & " days left on trial"
            End If
            ' The key field is cleared so the user types a new key.
            txtKeycode.Text = ""
            txtKeycode.Focus()
        End If

	End Sub

	Private Sub btnCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCheck.Click
        Dim oRow As DataRow
        Dim oTable As New DataTable

        oTable = oIO.LicenseRead()
        ' At least one license row is required, or this indexing throws.
        oRow = oTable.Rows(0)

        With oRow
            .BeginEdit()
            .Item("KeyCode") = txtKeycode.Text
            .AcceptChanges()
        End With

        oIO.LicenseSave(oRow)

        Call Reset()

	End Sub

	Private Sub CallCloseForm()
		Me.Close()
	End Sub

    Private Sub MenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Dim strPath As String

        strPath = "IExplore.exe"

        Call System.Diagnostics.Process.Start(strPath, "http://www.birchwoodsoftware.example/")

        WindowState = FormWindowState.Minimized

    End Sub

    Private Sub MenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' The form is closed through the shared helper.
        Call CallCloseForm()
    End Sub

#End Region

End Class
