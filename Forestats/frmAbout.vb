''' <summary>
''' An about window that sets its version label in code, shows a quotation in a message box when the
''' message label is clicked, and opens a web page in the browser when the logo is clicked. The
''' MainIO created in the constructor is used here only to call CloseConnection when the form
''' closes.
''' </summary>
Public Class frmAbout
	Inherits System.Windows.Forms.Form
    Private oIo As MainIO

	Public Sub New()
		MyBase.New()

        oIo = New MainIO

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
	End Sub

#Region " Form Events and Functions"

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.lblVersion.Text = "Version 2.021"
    End Sub

    Private Sub itmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmClose.Click
        Me.Close()
    End Sub

    Private Sub lblMsg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMsg.Click
        Dim msg As String
        msg = "Everyone brings out the choice wine " & vbCrLf _
            & "first and then the cheaper wine after " & vbCrLf _
            & "the guests have had too much to drink; " & vbCrLf _
            & "but you have saved the best till now."
        MsgBox(msg, MsgBoxStyle.OkOnly, "John 2:10")
    End Sub

    Private Sub pctLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctLogo.Click
        Process.Start("IExplore.exe", "http://www.vendor.example/")
        ' Minimizing rather than closing keeps the form open, so the connection is not closed yet.
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub frmAbout_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' This handler runs for both the Close menu item and the window's own close button.
        oIo.CloseConnection()
    End Sub
#End Region

End Class
