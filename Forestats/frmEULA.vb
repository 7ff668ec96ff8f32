Option Explicit On 

''' <summary>
''' End-user licence agreement. Accepting it stores the date the 60-day trial counts from.
''' </summary>
Public Class frmEULA
    Private oIO As New MainIO

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmEULA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        EULAReset()
    End Sub

    ''' <summary>
    ''' EULAAccepted gives 1/1/1900 while the agreement has not been accepted.
    ''' </summary>
    Private Sub EULAReset()
        Dim dtAccepted As Date = oIO.EULAAccepted()

        If dtAccepted > #1/1/1900# Then
            lblAccepted.Text = "Accepted: " & dtAccepted.ToString
            btnAccept.Visible = False
        Else
            lblAccepted.Text = "Not accepted"
            btnAccept.Visible = True
        End If
    End Sub

    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        Dim sResult As String = oIO.EULAAccept()

        ' EULAAccept gives the acceptance time on success, otherwise an error message.
        If IsDate(sResult) Then
            EULAReset()
        Else
            MsgBox(sResult, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "EULA")
        End If
    End Sub

    Private Sub itmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmClose.Click
        Me.Close()
    End Sub

    Private Sub frmEULA_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        oIO.CloseConnection()
    End Sub

End Class
