' Reconciles the Stands table between the local connection oConn and the remote connection
' oRemoteConn, matching rows by their Created value. A first pass walks every local stand and
' either inserts it remotely or, by comparing LastUpdate, copies the newer side's columns over the
' older side. A second pass walks every remote stand and inserts into the local table any whose
' Created is not found there. SqlNumber, SqlText and SqlDate build the literal pieces of each
' statement, and the shared oCmd and iTimeout carry each command.
Option Strict Off
Option Explicit On


Imports VB = Microsoft.VisualBasic
Imports ADODB


Partial Public Class MainIO

    ''' <summary>
    ''' Returns the number of inserts and updates it ran, or -1 after reporting an error. Statements
    ''' already executed before an error are not undone. Rows that are still unvisited at that point
    ''' stay unsynced until the next call.
    ''' </summary>
    Private Function SyncStand() As Integer
        On Error GoTo vbErrorHandler
100:     SyncStand = 0
        Dim rsLocal As New ADODB.Recordset
        Dim rsRemote As New ADODB.Recordset
        Dim cmdLocal As ADODB.Command
        Dim cmdRemote As ADODB.Command

110:     cmdLocal = New ADODB.Command
        cmdRemote = New ADODB.Command
200:     rsLocal = New ADODB.Recordset
        rsLocal.CursorLocation = ADODB.CursorLocationEnum.adUseServer
        rsLocal.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
        rsLocal.LockType = ADODB.LockTypeEnum.adLockOptimistic
        ' Every local row is visited in Created order, and Created is the only key used to pair
        ' rows across the two databases.
        rsLocal = oConn.Execute("select * from Stands order by Created;")

210:     Do While Not rsLocal.EOF
220:         rsRemote = New ADODB.Recordset
            rsRemote.CursorLocation = ADODB.CursorLocationEnum.adUseServer
            rsRemote.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            rsRemote.LockType = ADODB.LockTypeEnum.adLockOptimistic
            ' An empty result means the remote side has no stand with this Created value.
            rsRemote = oRemoteConn.Execute("select * from Stands where Created = #" & SqlDate(rsLocal.Fields("Created").Value) & "#;")
230:         If rsRemote.EOF Then
                ' Copies all thirteen listed columns. Text columns pass through SqlText and
                ' numeric columns through SqlNumber, so a missing number becomes an unquoted Null.
                oCmd = New ADODB.Command
                oCmd.ActiveConnection = oRemoteConn
                oCmd.CommandTimeout = iTimeout
                oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText
                oCmd.CommandText = "insert into Stands " & _
                "(Description,Acreage,ReadingDate,PrismFactor,Slope,GPS,Created,LastUpdate,Property,StandingTree,Name,PracticeID,PracticeYear) " & _
                "values ('" & SqlText(rsLocal.Fields("Description").Value) & "'," & SqlNumber(rsLocal.Fields("Acreage").Value) & ",'" & _
                rsLocal.Fields("ReadingDate").Value & "'," & SqlNumber(rsLocal.Fields("PrismFactor").Value) & "," & SqlNumber(rsLocal.Fields("Slope").Value) & _
                ",'" & SqlText(rsLocal.Fields("GPS").Value) & "','" & rsLocal.Fields("Created").Value & "','" & rsLocal.Fields("LastUpdate").Value & "','" & _
                SqlText(rsLocal.Fields("Property").Value) & "'," & rsLocal.Fields("StandingTree").Value & ",'" & SqlText(rsLocal.Fields("Name").Value) & "'," & SqlNumber(rsLocal.Fields("PracticeID").Value) & ",'" & SqlText(rsLocal.Fields("PracticeYear").Value) & "');"
                oCmd.Execute()
                SyncStand += 1
            Else
240:             If CDate(rsRemote.Fields("LastUpdate").Value) < CDate(rsLocal.Fields("LastUpdate").Value) Then
                    ' The remote copy is older, so its columns are overwritten from the local row.
                    ' The where clause locates that copy by the same Created value used in the
                    ' lookup.
                    oCmd = New ADODB.Command
                    oCmd.ActiveConnection = oRemoteConn
                    oCmd.CommandTimeout = iTimeout
                    oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText
                    oCmd.CommandText = "Update Stands set " & _
                    "Description = '" & SqlText(rsLocal.Fields("Description").Value) & "'," & _
                    " Acreage = " & SqlNumber(rsLocal.Fields("Acreage").Value) & "," & _
                    " ReadingDate = '" & rsLocal.Fields("ReadingDate").Value & "'," & _
                    " PrismFactor = " & SqlNumber(rsLocal.Fields("PrismFactor").Value) & "," & _
                    " Slope = " & SqlNumber(rsLocal.Fields("Slope").Value) & "," & _
                    " GPS = '" & SqlText(rsLocal.Fields("GPS").Value) & "'," & _
                    " Property = '" & SqlText(rsLocal.Fields("Property").Value) & "'," & _
                    " LastUpdate = '" & rsLocal.Fields("LastUpdate").Value & "'," & _
                    " StandingTree = " & rsLocal.Fields("StandingTree").Value & "," & _
                    " Name = '" & SqlText(rsLocal.Fields("Name").Value) & "'," & _
                    " PracticeID = " & SqlNumber(rsLocal.Fields("PracticeID").Value) & "," & _
                    " PracticeYear = '" & SqlText(rsLocal.Fields("PracticeYear").Value) & "'" & _
                    " where Created = #" & _
                    SqlDate(rsLocal.Fields("Created").Value) & "#;"
                    oCmd.Execute()
                    SyncStand += 1
                End If
250:             If CDate(rsRemote.Fields("LastUpdate").Value) > CDate(rsLocal.Fields("LastUpdate").Value) Then
                    ' The remote copy is newer, so the local row is overwritten instead. Because
                    ' the two tests use < and >, at most one of these updates runs for a row.
                    ' Equal LastUpdate values run neither and add nothing to the count.
                    oCmd = New ADODB.Command
                    oCmd.ActiveConnection = oConn
                    oCmd.CommandTimeout = iTimeout
                    oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText
                    oCmd.CommandText = "Update Stands set " & _
                    "Description = '" & SqlText(rsRemote.Fields("Description").Value) & "'," & _
                    " Acreage = " & SqlNumber(rsRemote.Fields("Acreage").Value) & "," & _
                    " ReadingDate = '" & rsRemote.Fields("ReadingDate").Value & "'," & _
                    " PrismFactor = " & SqlNumber(rsRemote.Fields("PrismFactor").Value) & "," & _
                    " Slope = " & SqlNumber(rsRemote.Fields("Slope").Value) & "," & _
                    " GPS = '" & SqlText(rsRemote.Fields("GPS").Value) & "'," & _
                    " Property = '" & SqlText(rsRemote.Fields("Property").Value) & "'," & _
                    " LastUpdate = '" & rsRemote.Fields("LastUpdate").Value & "'," & _
                    " StandingTree = " & rsRemote.Fields("StandingTree").Value & "," & _
                    " Name = '" & SqlText(rsRemote.Fields("Name").Value) & "'," & _
                    " PracticeID = " & SqlNumber(rsRemote.Fields("PracticeID").Value) & "," & _
                    " PracticeYear = '" & SqlText(rsRemote.Fields("PracticeYear").Value) & "'" & _
                    " where Created = #" & _
                    SqlDate(rsRemote.Fields("Created").Value) & "#;"
                    oCmd.Execute()
                    SyncStand += 1
                End If
            End If
299:         rsRemote.Close()
            rsRemote = Nothing
            ' The remote lookup is closed before advancing, so only one remote recordset is open
            ' per local row.
            rsLocal.MoveNext()
        Loop
        rsLocal.Close()
        rsLocal = Nothing
300:     rsRemote = New ADODB.Recordset
        rsRemote.CursorLocation = ADODB.CursorLocationEnum.adUseServer
        rsRemote.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
        rsRemote.LockType = ADODB.LockTypeEnum.adLockOptimistic
        ' The second pass only adds rows that are missing locally. Rows pushed to the remote side
        ' in the first pass now find their local twin and are skipped, so they are not copied
        ' back.
        rsRemote = oRemoteConn.Execute("select * from Stands order by Created;")

310:     Do While Not rsRemote.EOF
320:         rsLocal = New ADODB.Recordset
            rsLocal.CursorLocation = ADODB.CursorLocationEnum.adUseServer
            rsLocal.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            rsLocal.LockType = ADODB.LockTypeEnum.adLockOptimistic
            ' This mirrors the first pass's lookup, with the roles of the two connections swapped.
            rsLocal = oConn.Execute("select * from Stands where Created = #" & SqlDate(rsRemote.Fields("Created").Value) & "#;")
330:         If rsLocal.EOF Then
                ' The new local row takes every column from the remote row, including its Created
                ' and LastUpdate. A later run then finds the two copies equal and leaves them
                ' alone.
                oCmd = New ADODB.Command
                oCmd.ActiveConnection = oConn
                oCmd.CommandTimeout = iTimeout
                oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText
                oCmd.CommandText = "insert into Stands " & _
                "(Description,Acreage,ReadingDate,PrismFactor,Slope,GPS,Created,LastUpdate,Property,StandingTree,Name,PracticeID,PracticeYear) values ('" & _
                SqlText(rsRemote.Fields("Description").Value) & "'," & SqlNumber(rsRemote.Fields("Acreage").Value) & ",'" & _
                rsRemote.Fields("ReadingDate").Value & "'," & SqlNumber(rsRemote.Fields("PrismFactor").Value) & "," & _
                SqlNumber(rsRemote.Fields("Slope").Value) & ",'" & SqlText(rsRemote.Fields("GPS").Value) & "','" & rsRemote.Fields("Created").Value & "','" & _
                rsRemote.Fields("LastUpdate").Value & "','" & SqlText(rsRemote.Fields("Property").Value) & "'," & _
                rsRemote.Fields("StandingTree").Value & ",'" & SqlText(rsRemote.Fields("Name").Value) & "'," & SqlNumber(rsRemote.Fields("PracticeID").Value) & ",'" & SqlText(rsRemote.Fields("PracticeYear").Value) & "');"
                oCmd.Execute()
                SyncStand += 1
            End If
399:         rsLocal.Close()
            rsLocal = Nothing
            rsRemote.MoveNext()
        Loop
        rsRemote.Close()
        rsRemote = Nothing
999:     Exit Function
vbErrorHandler:
        ' Err.Erl gives the last numeric label passed before the failure. An error during the
        ' remote lookup of a local row, for example, is reported under the label in front of that
        ' lookup. This points to the phase and step that failed.
        MsgBox("Error (" & Str(Err.Erl) & "): " & Err.Description)
        SyncStand = -1
    End Function

    Private Function SqlNumber(ByVal value As Object) As String
        ' A number is written with a period whatever the regional settings, and a missing one as Null.
        If value Is Nothing OrElse IsDBNull(value) Then Return "Null"
        ' Str puts a leading space before non-negative numbers, and Trim removes it. For example,
        ' 12.5 becomes " 12.5" and then "12.5", while -3 stays "-3".
        Return Trim(Str(value))
    End Function

End Class
