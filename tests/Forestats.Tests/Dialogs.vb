Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Answers the message boxes the program raises, as a user would, and keeps what they said.
''' </summary>
Public Module Dialogs

    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly sAnswers As New Queue(Of String)
    Private oTimer As Timer

    ''' <summary>
    ''' Queues the buttons ("Yes", "No", "OK", "Cancel") to press on the next message boxes and folder browsers, in order.
    ''' </summary>
    Public Sub Answer(ByVal ParamArray sButtons() As String)
        Messages.Clear()
        sAnswers.Clear()
        For Each sButton As String In sButtons
            sAnswers.Enqueue(sButton)
        Next
        ' The timer ticks in the message loop of the thread that made it, the one that shows the box.
        If oTimer IsNot Nothing Then oTimer.Dispose()
        oTimer = New Timer With {.Interval = 20}
        AddHandler oTimer.Tick, AddressOf oTimer_Tick
        oTimer.Start()
    End Sub

    Private Sub oTimer_Tick(ByVal sender As Object, ByVal e As EventArgs)
        For Each frm As Form In Application.OpenForms
            ' The folder browser is kept by its title.
            If frm.GetType().Name <> "MessageBoxForm" AndAlso frm.Text <> "Browse For Folder" OrElse Not frm.Visible Then Continue For
            Dim oText As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
            Messages.Add(If(oText Is Nothing, frm.Text, CStr(oText.GetValue(frm))))
            ' A message nobody expected is closed with No, or else OK, so that the test goes on and
            ' fails on what it checks.
            Dim sButtons As String() = If(sAnswers.Count > 0, New String() {sAnswers.Dequeue()}, New String() {"No", "OK"})
            For Each sButton As String In sButtons
                For Each oControl As Control In frm.Controls
                    If TypeOf oControl Is Button AndAlso oControl.Text.Replace("&", "") = sButton Then
                        CType(oControl, Button).PerformClick()
                        Exit Sub
                    End If
                Next
            Next
        Next
    End Sub

End Module
