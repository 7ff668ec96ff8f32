Option Strict Off
Option Explicit On


Imports VB = Microsoft.VisualBasic
Imports ADODB


Partial Public Class MainIO

    ''' <summary>
    ''' Runs in two passes keyed on Created. The first pass walks local stands and inserts, pushes
    ''' or pulls each one. The second pass inserts stands that exist only on the remote side into
    ''' the local database. Returns the number of statements executed, or -1 after showing an error;
    ''' changes made before the error stay applied.
    ''' </summary>
    Private Function SyncStand() As Integer
        ' The numeric labels let Err.Erl report which step failed in the message box.
        On Error GoTo vbErrorHandler
100:     SyncStand = 0
        Dim oDesc As New ADODB.Recordset
        Dim oDescRemote As New ADODB.Recordset
        Dim oDescCmd As ADODB.Command
        Dim oTmpCmd As ADODB.Command

110:     oDescCmd = New ADODB.Command
        oTmpCmd = New ADODB.Command
200:     oDesc = New ADODB.Recordset
        oDesc.CursorLocation = ADODB.CursorLocationEnum.adUseServer
        oDesc.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
        oDesc.LockType = ADODB.LockTypeEnum.adLockOptimistic
        oDesc = oConn.Execute("select * from Stands order by Created;")

210:     Do While Not oDesc.EOF
220:         oDescRemote = New ADODB.Recordset
            oDescRemote.CursorLocation = ADODB.CursorLocationEnum.adUseServer
            oDescRemote.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            oDescRemote.LockType = ADODB.LockTypeEnum.adLockOptimistic
            ' Created is the only key that matches a stand across the two databases, so it must be
            ' unique per stand. The updates below never rewrite it.
            oDescRemote = oRemoteConn.Execute("select * from Stands where Created = #" & SqlDate(oDesc.Fields("Created").Value) & "#;")
230:         If oDescRemote.EOF Then
                oCmd = New ADODB.Command
                oCmd.ActiveConnection = oRemoteConn
                oCmd.CommandTimeout = iTimeout
                ' 1 is adCmdText, so CommandText runs as a literal SQL statement.
                oCmd.CommandType = 1
                oCmd.CommandText = "insert into Stands " & _
                "(Description,Acreage,ReadingDate,PrismFactor,Slope,GPS,Created,LastUpdate,Property,StandingTree,Name,PracticeID,PracticeYear) " & _
                "values ('" & QuoteSql(oDesc.Fields("Description").Value) & "'," & SqlNumber(oDesc.Fields("Acreage").Value) & ",'" & _
                oDesc.Fields("ReadingDate").Value & "'," & SqlNumber(oDesc.Fields("PrismFactor").Value) & "," & SqlNumber(oDesc.Fields("Slope").Value) & _
                ",'" & QuoteSql(oDesc.Fields("GPS").Value) & "','" & oDesc.Fields("Created").Value & "','" & oDesc.Fields("LastUpdate").Value & "','" & _
                QuoteSql(oDesc.Fields("Property").Value) & "'," & oDesc.Fields("StandingTree").Value & ",'" & QuoteSql(oDesc.Fields("Name").Value) & "'," & SqlNumber(oDesc.Fields("PracticeID").Value) & ",'" & QuoteSql(oDesc.Fields("PracticeYear").Value) & "');"
                oCmd.Execute()
                SyncStand += 1
            Else
240:             If CDate(oDescRemote.Fields("LastUpdate").Value) < CDate(oDesc.Fields("LastUpdate").Value) Then
                    oCmd = New ADODB.Command
                    oCmd.ActiveConnection = oRemoteConn
                    oCmd.CommandTimeout = iTimeout
                    oCmd.CommandType = 1
                    oCmd.CommandText = "Update Stands set " & _
                    "Description = '" & QuoteSql(oDesc.Fields("Description").Value) & "'," & _
                    " Acreage = " & SqlNumber(oDesc.Fields("Acreage").Value) & "," & _
                    " ReadingDate = '" & oDesc.Fields("ReadingDate").Value & "'," & _
                    " PrismFactor = " & SqlNumber(oDesc.Fields("PrismFactor").Value) & "," & _
                    " Slope = " & SqlNumber(oDesc.Fields("Slope").Value) & "," & _
                    " GPS = '" & QuoteSql(oDesc.Fields("GPS").Value) & "'," & _
                    " Property = '" & QuoteSql(oDesc.Fields("Property").Value) & "'," & _
                    " LastUpdate = '" & oDesc.Fields("LastUpdate").Value & "'," & _
                    " StandingTree = " & oDesc.Fields("StandingTree").Value & "," & _
                    " Name = '" & QuoteSql(oDesc.Fields("Name").Value) & "'," & _
                    " PracticeID = " & SqlNumber(oDesc.Fields("PracticeID").Value) & "," & _
                    " PracticeYear = '" & QuoteSql(oDesc.Fields("PracticeYear").Value) & "'" & _
                    " where Created = #" & _
                    SqlDate(oDesc.Fields("Created").Value) & "#;"
                    oCmd.Execute()
                    SyncStand += 1
                End If
250:             If CDate(oDescRemote.Fields("LastUpdate").Value) > CDate(oDesc.Fields("LastUpdate").Value) Then
                    oCmd = New ADODB.Command
                    oCmd.ActiveConnection = oConn
                    oCmd.CommandTimeout = iTimeout
                    oCmd.CommandType = 1
                    oCmd.CommandText = "Update Stands set " & _
                    "Description = '" & QuoteSql(oDescRemote.Fields("Description").Value) & "'," & _
                    " Acreage = " & SqlNumber(oDescRemote.Fields("Acreage").Value) & "," & _
                    " ReadingDate = '" & oDescRemote.Fields("ReadingDate").Value & "'," & _
                    " PrismFactor = " & SqlNumber(oDescRemote.Fields("PrismFactor").Value) & "," & _
                    " Slope = " & SqlNumber(oDescRemote.Fields("Slope").Value) & "," & _
                    " GPS = '" & QuoteSql(oDescRemote.Fields("GPS").Value) & "'," & _
                    " Property = '" & QuoteSql(oDescRemote.Fields("Property").Value) & "'," & _
                    " LastUpdate = '" & oDescRemote.Fields("LastUpdate").Value & "'," & _
                    " StandingTree = " & oDescRemote.Fields("StandingTree").Value & "," & _
                    " Name = '" & QuoteSql(oDescRemote.Fields("Name").Value) & "'," & _
                    " PracticeID = " & SqlNumber(oDescRemote.Fields("PracticeID").Value) & "," & _
                    " PracticeYear = '" & QuoteSql(oDescRemote.Fields("PracticeYear").Value) & "'" & _
                    " where Created = #" & _
                    SqlDate(oDescRemote.Fields("Created").Value) & "#;"
                    oCmd.Execute()
                    SyncStand += 1
                End If
            End If
299:         oDescRemote.Close()
            oDescRemote = Nothing
            oDesc.MoveNext()
        Loop
        oDesc.Close()
        oDesc = Nothing
300:     oDescRemote = New ADODB.Recordset
        oDescRemote.CursorLocation = ADODB.CursorLocationEnum.adUseServer
        oDescRemote.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
        oDescRemote.LockType = ADODB.LockTypeEnum.adLockOptimistic
        oDescRemote = oRemoteConn.Execute("select * from Stands order by Created;")

310:     Do While Not oDescRemote.EOF
320:         oDesc = New ADODB.Recordset
            oDesc.CursorLocation = ADODB.CursorLocationEnum.adUseServer
            oDesc.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            oDesc.LockType = ADODB.LockTypeEnum.adLockOptimistic
            oDesc = oConn.Execute("select * from Stands where Created = #" & SqlDate(oDescRemote.Fields("Created").Value) & "#;")
330:         If oDesc.EOF Then
                oCmd = New ADODB.Command
                oCmd.ActiveConnection = oConn
                oCmd.CommandTimeout = iTimeout
                oCmd.CommandType = 1
                oCmd.CommandText = "insert into Stands " & _
                "(Description,Acreage,ReadingDate,PrismFactor,Slope,GPS,Created,LastUpdate,Property,StandingTree,Name,PracticeID,PracticeYear) values ('" & _
                QuoteSql(oDescRemote.Fields("Description").Value) & "'," & SqlNumber(oDescRemote.Fields("Acreage").Value) & ",'" & _
                oDescRemote.Fields("ReadingDate").Value & "'," & SqlNumber(oDescRemote.Fields("PrismFactor").Value) & "," & _
                SqlNumber(oDescRemote.Fields("Slope").Value) & ",'" & QuoteSql(oDescRemote.Fields("GPS").Value) & "','" & oDescRemote.Fields("Created").Value & "','" & _
                oDescRemote.Fields("LastUpdate").Value & "','" & QuoteSql(oDescRemote.Fields("Property").Value) & "'," & _
                oDescRemote.Fields("StandingTree").Value & ",'" & QuoteSql(oDescRemote.Fields("Name").Value) & "'," & SqlNumber(oDescRemote.Fields("PracticeID").Value) & ",'" & QuoteSql(oDescRemote.Fields("PracticeYear").Value) & "');"
                oCmd.Execute()
                SyncStand += 1
            End If
399:         oDesc.Close()
            oDesc = Nothing
            oDescRemote.MoveNext()
        Loop
        oDescRemote.Close()
        oDescRemote = Nothing
999:     Exit Function
vbErrorHandler:
        ' Returns -1 rather than a partial count, so callers cannot tell how many changes were
        ' applied before the failure.
        MsgBox("Error (" & Str(Err.Erl) & "): " & Err.Description)
        SyncStand = -1
    End Function

    ''' <summary>
    ''' Prepares a value for a quoted SQL literal by doubling single quotes, so it's becomes it''s.
    ''' Nothing or DBNull becomes an empty string, so a null text column is written as '' rather
    ''' than NULL.
    ''' </summary>
    Private Function SqlNumber(ByVal value As Object) As String
        ' A number is written with a period whatever the regional settings, and a missing one as Null.
        If value Is Nothing OrElse IsDBNull(value) Then Return "Null"
        Return Trim(Str(value))
    End Function

    Private Function QuoteSql(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return Replace(CStr(value), "'", "''")
    End Function

End Class
