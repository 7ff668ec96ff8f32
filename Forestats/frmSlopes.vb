' Loads the table returned by oIO.SlopesRead into a grid when the form opens and whenever Reset is
' chosen, and closes the MainIO connection as the form closes.
Option Strict Off
Option Explicit On
Partial Public Class frmSlopes

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

	Private bChange As Boolean
	Private dtSlopes As New DataTable
	Private oIO As New MainIO


    Private Sub frmSlopes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SlopesReset()
    End Sub
    Private Sub SlopesReset()
        On Error GoTo handler

        ' Replacing dtSlopes and rebinding drops any unsaved grid edits; if SlopesRead fails, the
        ' handler shows the message and the previous table stays bound.
        dtSlopes = oIO.SlopesRead
        grdSlopes.DataSource = dtSlopes

        Exit Sub
handler:
        MsgBox("Error: " & Err.Description)
    End Sub


    Private Sub CallCloseForm()
        Me.Close()
    End Sub

    Private Sub itmReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmReset.Click
        SlopesReset()
    End Sub

    Private Sub itmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmClose.Click
        CallCloseForm()
    End Sub

    Private Sub frmSlopes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Runs whether the form is closed through itmClose or the window itself.
        oIO.CloseConnection()
    End Sub
End Class
