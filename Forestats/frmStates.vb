' Shows the states and provinces table in a grid, reading it through MainIO when the form loads
' and on each Reset, and closes that connection when the form closes.
Option Explicit On 

Imports System
Imports System.ComponentModel
Imports System.Windows.Forms

''' <summary>
''' Read-only view of the states and provinces table.
''' </summary>
Public Class frmStates
    Private dtStates As DataTable = New DataTable
    Private oIO As New MainIO

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmStates_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        StatesReset()
    End Sub

    Private Sub StatesReset()
        ' A failure while reading or binding shows its message in a box instead of raising, so the
        ' grid keeps its earlier data.
        On Error GoTo ErrHandler

        dtStates = oIO.StatesRead
        grdStates.DataSource = dtStates
        Exit Sub

ErrHandler:
        MsgBox("Error: " & Err.Description)
    End Sub

    Private Sub itmReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmReset.Click
        StatesReset()
    End Sub

    Private Sub itmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmClose.Click
        Me.Close()
    End Sub

    Private Sub frmStates_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Runs however the form is closed, from the menu or the window.
        oIO.CloseConnection()
    End Sub

End Class
