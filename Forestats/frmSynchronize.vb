' Lets the user pick a folder that holds another ForeSTats database and then synchronizes the
' local landowner, property, stand, plot and tree records against it. On load, only the
' folder-selection menu entry and its instructions show. SelectFolder reveals the change boxes and
' repeats FolderBrowse and FolderCheck until a folder holds ForeSTats.mdb or the user gives up,
' and then the form closes. FolderCheck leaves the full database path in txtLocation, the
' Synchronize item passes it to MainIO.Synchronize, and the returned list fills the five change
' boxes.
Option Strict Off
Option Explicit On 
Partial Public Class frmSynchronize

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Dim sMsg As String
    Private Const sTitle As String = "Synchronization Check"
    Dim iProperty As Integer
    Dim iRetn As Integer
    Dim iLandOwner As Integer
    Dim iStand As Integer
    Dim iPlot As Integer
    Dim iTree As Integer
    ''' <summary>
    ''' The shared MainIO instance; it is used only by the Synchronize menu handler.
    ''' </summary>
    Dim oIO As New MainIO

    Private Sub frmSynchronize_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Initial()
    End Sub
    ''' <summary>
    ''' Hides Reset and Synchronize so synchronization cannot start before a folder has been
    ''' checked.
    ''' </summary>
    Private Sub Initial()
        itmReset.Visible = False
        itmSelectFolder.Visible = True
        lblInstructions.Text = "From the menu, please select a folder to syncrhonize against or select close.  The folder should contain an existing ForeSTats system of the same version."
        itmSynchronize.Visible = False
        lblProposedChanges.Visible = False
        lblPropertyChanges.Visible = False
        txtPropertyChanges.Visible = False
        lblLandOwnerChanges.Visible = False
        txtLandOwnerChanges.Visible = False
        lblStandChanges.Visible = False
        txtStandChanges.Visible = False
        lblPlotChanges.Visible = False
        txtPlotChanges.Visible = False
        lblTreeChanges.Visible = False
        txtTreeChanges.Visible = False
        lblLocation.Visible = False
        txtLocation.Visible = False
    End Sub

    ''' <summary>
    ''' Leaves the Reset and Synchronize items visible and empties every change box, so each new
    ''' folder choice starts with blank results.
    ''' </summary>
    Private Sub SelectFolder()
        Dim bCorrectFolder As Boolean
        Dim iTries As Integer
        Dim sPrompt As String
        Dim iAnswer As Integer
        itmReset.Visible = True
        itmSelectFolder.Visible = False
        itmSynchronize.Visible = True
        lblProposedChanges.Visible = True
        lblLocation.Visible = True
        txtLocation.Visible = True
        lblPropertyChanges.Visible = True
        txtPropertyChanges.Visible = True
        lblLandOwnerChanges.Visible = True
        txtLandOwnerChanges.Visible = True
        lblStandChanges.Visible = True
        txtStandChanges.Visible = True
        lblPlotChanges.Visible = True
        txtPlotChanges.Visible = True
        lblTreeChanges.Visible = True
        txtTreeChanges.Visible = True
        txtPropertyChanges.Text = ""
        txtLandOwnerChanges.Text = ""
        txtStandChanges.Text = ""
        txtPlotChanges.Text = ""
        txtTreeChanges.Text = ""
        lblInstructions.Text = "Synchronization is performed on the entries within the landowners, properties, stands, plots, and trees tables.  The records between the ForeSTats system and the local system will be the same upon completion.  If synchronization is not wanted, please close the screen."

        ' The loop always runs once because iTries starts at zero. After a failed check, the user
        ' is asked whether to retry, and No exits with bCorrectFolder still False. For example,
        ' choosing a folder without the database and then answering No gives iTries = 1 and closes
        ' the form.
        While iTries = 0 Or bCorrectFolder = False

            If iTries > 0 Then
                sPrompt = "Folder did not contain functioning ForeStats" & vbCrLf & vbCrLf & _
                    "system of the same version." & vbCrLf & vbCrLf & _
                    "If it is valid, it must have its Surveyor's " & vbCrLf & _
                    "information setup.  Please execute the program " & vbCrLf & _
                    "on the remote system to setup the surveyor." & vbCrLf & vbCrLf & _
                    "Do you wish to select another remote system?"
                iAnswer = MsgBox(sPrompt, MsgBoxStyle.YesNo, "Remote ForeSTats System")
                If iAnswer = MsgBoxResult.No Then
                    Exit While
                End If
            End If
            ' A cancelled dialog leaves txtLocation unchanged, so a location that passed before
            ' can pass again.
            Call FolderBrowse()
            bCorrectFolder = FolderCheck()

            iTries = iTries + 1
        End While

        ' Closing here means the user cannot reach Synchronize without a location that passed the
        ' check.
        If bCorrectFolder = False Then
            Call CallCloseForm()
        End If

    End Sub
    Private Sub FolderBrowse()
        Dim sDir As String

        ' Any error while showing the dialog goes to PROC_EXIT, which reports its number and
        ' description and leaves txtLocation unchanged.
        On Error GoTo PROC_EXIT

100:    fldrBrowse.ShowNewFolderButton = False

200:    If fldrBrowse.ShowDialog() = Windows.Forms.DialogResult.OK Then
            sDir = fldrBrowse.SelectedPath
            Me.txtLocation.Text = sDir
        End If
999:    Exit Sub
PROC_EXIT:
        MsgBox(Str(Err.Number) & ": " & Err.Description)
    End Sub
    Private Function FolderCheck() As Boolean
        Dim iPos As Integer

        FolderCheck = False
        Dim sName As String
        Dim sPath As String
        sPath = Me.txtLocation.Text
        ' Takes the last path segment, trying a forward slash before a backslash. For "C:\Data"
        ' the segment is "Data", so sName becomes "C:\Data\ForeSTats.mdb". For
        ' "C:\Data\ForeSTats.mdb" the segment matches the file name and the location is used as it
        ' stands.
        iPos = InStrRev(sPath, "/")
        If iPos = 0 Then
            iPos = InStrRev(sPath, "\")
        End If
        If iPos > 0 Then
            sPath = Mid(sPath, iPos + 1)
        End If

        sName = Me.txtLocation.Text & "\ForeSTats.mdb"
        ' A location that already names the database file, as after an earlier check, is kept.
        If StrComp(sPath, "ForeSTats.mdb", CompareMethod.Text) = 0 Then sName = Me.txtLocation.Text
        ' A blank location fails even if the built name existed.
        If Len(Trim(Me.txtLocation.Text)) > 0 And _
            System.IO.File.Exists(sName) Then
            FolderCheck = True
            ' Stores the full database file path, which Synchronize receives and a repeated check
            ' recognizes.
            Me.txtLocation.Text = sName
        End If

    End Function

    Private Sub CallCloseForm()
        Me.Close()
    End Sub

    Private Sub itmSynchronize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmSynchronize.Click
        Dim oList As New SortedList


        ' The result is a list keyed by table name. Nothing, or fewer than five entries, is
        ' reported as an error, and the change boxes keep their blank text.
        oList = oIO.Synchronize(Me.txtLocation.Text)
        If oList Is Nothing Then
            MsgBox("Error with Synchronization", , "Synchronize")
            Exit Sub
        End If
        If oList.Count < 5 Then
            MsgBox("Error with Synchronization", , "Synchronize")
            Exit Sub
        Else
            Me.txtLandOwnerChanges.Text = oList.Item("LandOwner")
            Me.txtPropertyChanges.Text = oList.Item("Property")
            Me.txtStandChanges.Text = oList.Item("Stand")
            Me.txtPlotChanges.Text = oList.Item("Plot")
            Me.txtTreeChanges.Text = oList.Item("Tree")
        End If
        ' Shown only after all five boxes have been filled from the list.
        MsgBox("Synchronization Completed", , "Synchronize")


    End Sub

    Private Sub itmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmClose.Click
        Call CallCloseForm()
    End Sub

    ''' <summary>
    ''' Reset runs the whole folder selection again, clearing the earlier results before browsing.
    ''' </summary>
    Private Sub itmReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmReset.Click
        Call SelectFolder()
    End Sub

    Private Sub itmSelectFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmSelectFolder.Click
        Call SelectFolder()
    End Sub
End Class
