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
    ''' Returns how many plots were inserted or updated on either side, 0 when both already match,
    ''' or -1 after an error.
    ''' </summary>
    Private Function SyncPlot() As Integer
        ' The numbered labels feed Err.Erl in the error message, so keep each label on the step it
        ' marks.
        On Error GoTo ErrHandler
100:    SyncPlot = 0
110:    Dim rs0 As ADODB.Recordset = New ADODB.Recordset
        Dim rs1 As ADODB.Recordset = New ADODB.Recordset
        Dim oLocSCmd As ADODB.Command = New ADODB.Command
        Dim oRemSCmd As ADODB.Command = New ADODB.Command
200:    rs0 = New ADODB.Recordset
        rs0.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        rs0.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
        rs0.LockType = ADODB.LockTypeEnum.adLockOptimistic
        ' The local pass runs first. It pushes plots the remote lacks and settles LastUpdate
        ' differences for plots found on both sides.
        rs0 = oConn.Execute("select * from Plots order by Created;")
210:    Do While rs0.EOF = False
220:        rs1 = New ADODB.Recordset
            rs1.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            rs1.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            rs1.LockType = ADODB.LockTypeEnum.adLockOptimistic
            ' Created is the key that pairs a local plot with a remote one, and the # delimiters
            ' make it a date literal. A null LastUpdate on either side fails CDate and ends the
            ' run with -1.
            rs1 = oRemoteConn.Execute("select * from Plots where Created = #" & SqlDate(rs0.Fields("Created").Value) & "#;")
230:        If rs1.EOF = True Then
                'No soccess at the remote database for the current plot
                oCmd = New ADODB.Command
                oCmd.ActiveConnection = oRemoteConn
                oCmd.CommandTimeout = iTimeout
                oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText
                oCmd.CommandText = "insert into Plots (Notes,Stand,Created,LastUpdate) values (?,?,?,?);"
                ' Values follow the column list, so Created comes before LastUpdate here.
                oCmd.Execute(, New Object() {rs0.Fields("Notes").Value, _
                                             rs0.Fields("Stand").Value, _
                                             rs0.Fields("Created").Value, _
                                             rs0.Fields("LastUpdate").Value})
                SyncPlot = SyncPlot + 1
            Else
240:            If CDate(rs1.Fields("LastUpdate").Value) < CDate(rs0.Fields("LastUpdate").Value) Then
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
                    ' LastUpdate comes before Created to match the SET list and then the WHERE
                    ' clause. Equal LastUpdate values change nothing and are not counted.
                    oCmd.Execute(, New Object() {rs0.Fields("Notes").Value, _
                                                 rs0.Fields("Stand").Value, _
                                                 rs0.Fields("LastUpdate").Value, _
                                                 rs0.Fields("Created").Value})
                    SyncPlot = SyncPlot + 1
                End If
250:            If CDate(rs1.Fields("LastUpdate").Value) > CDate(rs0.Fields("LastUpdate").Value) Then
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
                    oCmd.Execute(, New Object() {rs1.Fields("Notes").Value, _
                                                 rs1.Fields("Stand").Value, _
                                                 rs1.Fields("LastUpdate").Value, _
                                                 rs1.Fields("Created").Value})
                    SyncPlot = SyncPlot + 1
                End If
            End If
299:        rs1.Close()
            rs1 = Nothing
            rs0.MoveNext()
        Loop
        rs0.Close()
        rs0 = Nothing
        'Going for the remote recordset
300:    rs1 = New ADODB.Recordset
        rs1.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        rs1.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
        rs1.LockType = ADODB.LockTypeEnum.adLockOptimistic
        ' Every plot found on both sides is settled by now, and local plots are on the remote, so
        ' this pass only copies remote-only plots back.
        rs1 = oRemoteConn.Execute("select * from Plots order by Created;")
310:    Do While rs1.EOF = False
320:        rs0 = New ADODB.Recordset
            rs0.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            rs0.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            rs0.LockType = ADODB.LockTypeEnum.adLockOptimistic
            rs0 = oConn.Execute("select * from Plots where Created = #" & SqlDate(rs1.Fields("Created").Value) & "#;")
330:        If rs0.EOF = True Then
                'No sucess at the local database for the current plot
                oCmd = New ADODB.Command
                oCmd.ActiveConnection = oConn
                oCmd.CommandTimeout = iTimeout
                oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText
                oCmd.CommandText = "insert into Plots (Notes,Stand,Created,LastUpdate) values (?,?,?,?);"
                oCmd.Execute(, New Object() {rs1.Fields("Notes").Value, _
                                             rs1.Fields("Stand").Value, _
                                             rs1.Fields("Created").Value, _
                                             rs1.Fields("LastUpdate").Value})
                SyncPlot = SyncPlot + 1
            End If
399:        rs0.Close()
            rs0 = Nothing
            rs1.MoveNext()
        Loop
        rs1.Close()
        rs1 = Nothing
999:    Exit Function
' Writes made before the error stay in place, and the -1 result does not say how many there were.
ErrHandler:
        MsgBox("Error (" + Str(Err.Erl) + "): " + Err.Description)
        SyncPlot = -1
    End Function
End Class
