' Windows form that compacts a DAO database file in the working directory. Main runs the form; the
' Compact button asks the user to confirm and calls CompactDatabase, which compacts into a second
' file, then replaces the original with that file. It returns True only when the copy back is
' confirmed.
Option Strict Off
Option Explicit On 

Imports VB = Microsoft.VisualBasic

Partial Public Class CompactForeSTats

    ''' <summary>
    ''' Both names are relative, so they resolve against the process's current directory.
    ''' </summary>
    Const sDatabase As String = "ForeSTats.mdb"
    Const sCompact As String = "Compact.mdb"


    <STAThread()> _
    Public Shared Sub Main() 'MainMethod
        Application.Run(New CompactForeSTats)
    End Sub 'End MainMethod

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Function CompactDatabase() As Boolean
100:     On Error GoTo Cleanup
        ' Any runtime error jumps to Cleanup, so the result stays False unless the copy-back step
        ' is reached.
        Dim bCompacted As Boolean
        Dim dbeComp As DAO.DBEngine

        bCompacted = False
200:     If System.IO.File.Exists(sDatabase) Then
210:         If System.IO.File.Exists(sCompact) Then System.IO.File.Delete(sCompact)
            ' The leftover target is deleted first, so its existence after compaction proves this
            ' run produced it.
            If Not System.IO.File.Exists(sCompact) Then
300:             dbeComp = New DAO.DBEngine
                dbeComp.CompactDatabase(sDatabase, sCompact, , , ";PWD=YOUR_DATABASE_PASSWORD") 'COMPACT HERE
310:             If System.IO.File.Exists(sCompact) Then
                    'compact was successful
320:                 System.IO.File.Delete(sDatabase)
                    ' The original must be gone before File.Copy, which fails when the destination
                    ' already exists.
                    If Not System.IO.File.Exists(sDatabase) Then
330:                     System.IO.File.Copy(sCompact, sDatabase)
340:                     If System.IO.File.Exists(sDatabase) Then
                            'copy was successful
350:                         System.IO.File.Delete(sCompact)
900:                         bCompacted = True
                            dbeComp = Nothing
                        End If
                    End If
                End If
            End If
        End If

Cleanup:
999:     Dim sTemp As String = Err.Description
        Return bCompacted
    End Function

    Private Sub btnCompact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompact.Click
        Dim nContinue As Integer
        nContinue = MsgBox("ForeSTats cannot be operational during compaction." & vbCrLf & _
        "Are you ready to compact the database?", _
        MsgBoxStyle.YesNo, "Compaction")
        ' Declining leaves the database untouched.
        If nContinue = MsgBoxResult.Yes Then
            'continue compaction
            If CompactDatabase() Then
                MsgBox("Compaction completed successfully", MsgBoxStyle.OkOnly, "Compaction")
            Else
                MsgBox("Compaction not completed successfully.  If problems arise, please contact RD Concepts.", MsgBoxStyle.Critical, "Compaction Error")
            End If
        End If
    End Sub

    ''' <summary>
    ''' End stops the process immediately rather than closing the form normally.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        End
    End Sub

End Class
