' Reconciles the Plots table between the local database on oConn and the remote one on
' oRemoteConn, matching rows by their Created timestamp. A first pass walks every local plot. It
' inserts the plot remotely when no remote row shares its Created value; otherwise it copies
' Notes, Stand and LastUpdate from whichever side has the later LastUpdate onto the other. A
' second pass walks every remote plot and inserts locally any whose Created value has no local
' match. Both passes reuse the shared oCmd command, filling its placeholders in order from the
' array given to Execute.
Option Strict Off
Option Explicit On
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Windows
Imports CrystalDecisions.Shared
Imports System.Array
Imports System.Data
Imports System.Math
Imports System.Convert


Partial Public Class MainIO

    ''' <summary>
    ''' Returns how many rows were inserted or updated across both databases, or -1 if any step
    ''' raised an error. For example, one local plot whose LastUpdate is later than its remote copy,
    ''' plus one plot that exists only remotely, gives 2.
    ''' </summary>
    Private Function SyncPlot() As Integer
        ' The numeric line labels throughout exist so that Err.Erl in the handler can report which
        ' step failed.
        On Error GoTo ErrHandler
100:    SyncPlot = 0
110:    Dim rsLocal As ADODB.Recordset = New ADODB.Recordset
        Dim rsRemote As ADODB.Recordset = New ADODB.Recordset
        Dim oLocSCmd As ADODB.Command = New ADODB.Command
        Dim oRemSCmd As ADODB.Command = New ADODB.Command
200:    rsLocal = New ADODB.Recordset
        rsLocal.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        rsLocal.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
        rsLocal.LockType = ADODB.LockTypeEnum.adLockOptimistic
        rsLocal = oConn.Execute("select * from Plots order by Created;")
210:    Do While rsLocal.EOF = False
220:        rsRemote = New ADODB.Recordset
            rsRemote.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            rsRemote.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            rsRemote.LockType = ADODB.LockTypeEnum.adLockOptimistic
            ' Created acts as the key shared by both databases, so a remote row with the same
            ' Created value is treated as the same plot.
            rsRemote = oRemoteConn.Execute("select * from Plots where Created = #" & SqlDate(rsLocal.Fields("Created").Value) & "#;")
230:        If rsRemote.EOF = True Then
                'No soccess at the remote database for the current plot
                oCmd = New ADODB.Command
                oCmd.ActiveConnection = oRemoteConn
                oCmd.CommandTimeout = iTimeout
                oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText
                oCmd.CommandText = "insert into Plots (Notes,Stand,Created,LastUpdate) values (?,?,?,?);"
                ' Values are bound by position, so the array order must match the column list of
                ' the insert.
                oCmd.Execute(, New Object() {rsLocal.Fields("Notes").Value, _
                                             rsLocal.Fields("Stand").Value, _
                                             rsLocal.Fields("Created").Value, _
                                             rsLocal.Fields("LastUpdate").Value})
                SyncPlot = SyncPlot + 1
            Else
240:            If CDate(rsRemote.Fields("LastUpdate").Value) < CDate(rsLocal.Fields("LastUpdate").Value) Then
                    'There is a remote plot but is not sync with the local
                    oCmd = New ADODB.Command
                    oCmd.ActiveConnection = oRemoteConn
                    oCmd.CommandTimeout = iTimeout
                    oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText
                    oCmd.CommandText = "Update Plots set " & _
                                       "Notes = ?, " & _
                                       "Stand = ?, " & _
                                       "LastUpdate = ? where " & _
                                       "Created = ?;"
                    ' The array follows the placeholder order, which puts LastUpdate before
                    ' Created, the where-clause key.
                    oCmd.Execute(, New Object() {rsLocal.Fields("Notes").Value, _
                                                 rsLocal.Fields("Stand").Value, _
                                                 rsLocal.Fields("LastUpdate").Value, _
                                                 rsLocal.Fields("Created").Value})
                    SyncPlot = SyncPlot + 1
                End If
250:            If CDate(rsRemote.Fields("LastUpdate").Value) > CDate(rsLocal.Fields("LastUpdate").Value) Then
                    'The remote plot is newer than the local plot
                    oCmd = New ADODB.Command
                    oCmd.ActiveConnection = oConn
                    oCmd.CommandTimeout = iTimeout
                    oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText
                    oCmd.CommandText = "Update Plots set " & _
                                       "Notes = ?, " & _
                                       "Stand = ?, " & _
                                       "LastUpdate = ? where " & _
                                       "Created = ?;"
                    ' Same statement as the remote update, but run on the local connection with
                    ' the remote values. When both LastUpdate values are equal, neither branch
                    ' runs and the row is left as it is.
                    oCmd.Execute(, New Object() {rsRemote.Fields("Notes").Value, _
                                                 rsRemote.Fields("Stand").Value, _
                                                 rsRemote.Fields("LastUpdate").Value, _
                                                 rsRemote.Fields("Created").Value})
                    SyncPlot = SyncPlot + 1
                End If
            End If
299:        rsRemote.Close()
            rsRemote = Nothing
            rsLocal.MoveNext()
        Loop
        rsLocal.Close()
        rsLocal = Nothing
        'Going for the remote recordset
300:    rsRemote = New ADODB.Recordset
        rsRemote.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        rsRemote.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
        rsRemote.LockType = ADODB.LockTypeEnum.adLockOptimistic
        ' Plots copied to the remote side in the first pass already have a matching local row, so
        ' this pass only picks up plots that exist remotely alone.
        rsRemote = oRemoteConn.Execute("select * from Plots order by Created;")
310:    Do While rsRemote.EOF = False
320:        rsLocal = New ADODB.Recordset
            rsLocal.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            rsLocal.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            rsLocal.LockType = ADODB.LockTypeEnum.adLockOptimistic
            rsLocal = oConn.Execute("select * from Plots where Created = #" & SqlDate(rsRemote.Fields("Created").Value) & "#;")
330:        If rsLocal.EOF = True Then
                'No sucess at the local database for the current plot
                oCmd = New ADODB.Command
                oCmd.ActiveConnection = oConn
                oCmd.CommandTimeout = iTimeout
                oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText
                oCmd.CommandText = "insert into Plots (Notes,Stand,Created,LastUpdate) values (?,?,?,?);"
                ' Inserting with the remote Created value keeps the key identical on both sides,
                ' so a later run matches this row instead of copying it again.
                oCmd.Execute(, New Object() {rsRemote.Fields("Notes").Value, _
                                             rsRemote.Fields("Stand").Value, _
                                             rsRemote.Fields("Created").Value, _
                                             rsRemote.Fields("LastUpdate").Value})
                SyncPlot = SyncPlot + 1
            End If
399:        rsLocal.Close()
            rsLocal = Nothing
            rsRemote.MoveNext()
        Loop
        rsRemote.Close()
        rsRemote = Nothing
999:    Exit Function
ErrHandler:
        ' Shows the failing line label and the error text to the user, then replaces the running
        ' count with -1, so the caller cannot tell how many changes were already written.
        MsgBox("Error (" + Str(Err.Erl) + "): " + Err.Description)
        SyncPlot = -1
    End Function
End Class
