' Shows the prisms table read through MainIO in a grid, binding it on load and again on Reset, and
' closes the MainIO connection when the form closes.
Option Explicit On 

Imports System
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class frmPrisms
    Private bChange As Boolean
    Private dtPrisms As DataTable = New DataTable
    Private oIO As New MainIO

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub frmPrisms_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PrismsReset()
    End Sub

    Private Sub PrismsReset()
        ' Any error while reading or binding is shown in a message box, leaving the grid with its
        ' previous contents.
        On Error GoTo ErrHandler

        dtPrisms = oIO.PrismsRead
        grdPrisms.DataSource = dtPrisms
        Exit Sub

ErrHandler:
        MsgBox("Error: " & Err.Description)
    End Sub

    Private Sub CallCloseForm()
        Me.Close()
    End Sub

    Private Sub itmReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmReset.Click
        PrismsReset()
    End Sub

    Private Sub itmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmClose.Click
        CallCloseForm()
    End Sub

    ''' <summary>
    ''' Releases the connection held by this form's MainIO instance, however the form is closed.
    ''' </summary>
    Private Sub frmPrisms_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        oIO.CloseConnection()
    End Sub

End Class
