''' <summary>
''' A form that asks for a destination folder as soon as it loads and exports the data there through
''' MainIO. Load calls Reset, which shows the folder dialog. If the chosen path is not an existing
''' directory, the form queues its own close. Export reports success or failure and then closes the
''' form either way. Every close passes through Closing, which calls CloseConnection on the MainIO
''' built in the constructor.
''' </summary>
Public Class frmCopying
    Inherits System.Windows.Forms.Form

    Dim oIO As MainIO
    Dim sMsg As String
    Const sTitle As String = "Copying Check"
    Dim iRetn As Integer

    Public Sub New()
        MyBase.New()

        oIO = New MainIO

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#Region " Form Events and Methods"

    Private Sub frmCopying_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Reset()
    End Sub

    Private Sub Reset()
        Me.lblInstructions.Text = "Once the destination location is set, the export feature in the menu can be accessed.  This will export the data from system to the destination location.  Upon completion, the form will close.  If you do not wish to export to the desired location, please select close from the menu."
        Call FolderBrowse()
        ' A cancelled dialog leaves txtLocation unchanged, so this check passes only if that text
        ' already names an existing directory.
        If Not System.IO.Directory.Exists(Me.txtLocation.Text) Then
            ' Closed once Load is over: Mono's Show fails on a form closed inside its own Load.
            Me.BeginInvoke(New MethodInvoker(AddressOf CallCloseForm))
        End If

    End Sub

    Private Sub FolderBrowse()
        ' With the new-folder button hidden, only folders that already exist can be picked.
        Me.fldrBrowse.ShowNewFolderButton = False
        If Me.fldrBrowse.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Me.txtLocation.Text = Me.fldrBrowse.SelectedPath
        End If
    End Sub

    Private Sub CallCloseForm()
        Me.Close()
    End Sub

    Private Sub itmExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmExport.Click
        ' Exporting returns a Boolean that only chooses which message to show; the text box path
        ' is passed to it unchanged.
        If oIO.Exporting(Me.txtLocation.Text) Then
            MsgBox("Successful Export xml file to " & Me.txtLocation.Text, MsgBoxStyle.OkOnly, "Copy Complete")
        Else
            MsgBox("Unsuccessful export to " & Me.txtLocation.Text, MsgBoxStyle.OkOnly, "Copy Unsuccessful")
        End If
        ' The form closes whether or not the export succeeded, so a failed export means reopening
        ' the form to try again.
        Call CallCloseForm()
    End Sub

    Private Sub itmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmClose.Click
        Call CallCloseForm()
    End Sub
    
    Private Sub frmCopying_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        oIO.CloseConnection()
    End Sub

#End Region

End Class
