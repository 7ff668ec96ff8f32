' Keeps a local and a remote database in step through the shared connections oConn and
' oRemoteConn. SyncCheckVersion reads the newest Version row on each side and reports whether they
' match. SyncLandOwner reconciles the LandOwners table in two passes, matching rows by their
' Created value and letting the newer LastUpdate win. The first pass walks the local rows,
' inserting missing ones remotely and updating whichever side is older. The second pass walks the
' remote rows and only inserts those still missing locally. SyncLandOwner returns the number of
' inserts and updates made, or -1 after showing the error.
Option Strict Off
Option Explicit On

Partial Public Class MainIO

    ''' <summary>
    ''' Returns True only when the trimmed Version strings from both databases compare equal,
    ''' ignoring case; otherwise it returns False.
    ''' </summary>
    Private Function SyncCheckVersion() As Boolean

        ' If either Version table is empty, reading Fields on an EOF recordset raises an error, so
        ' control jumps to Err_sync and the function returns False. An error while closing after a
        ' match still returns True.
        On Error GoTo Err_sync

100:    Dim LclCmd As ADODB.Command
        Dim RmtCmd As ADODB.Command
        Dim LclVerRS As ADODB.Recordset
        Dim RmtVerRS As ADODB.Recordset
        Dim sLocalVer As String
        Dim sRemoteVer As String
        Dim bValue As Boolean = False

110:    LclVerRS = New ADODB.Recordset
        RmtVerRS = New ADODB.Recordset
        LclCmd = New ADODB.Command
        RmtCmd = New ADODB.Command

200:    LclVerRS = New ADODB.Recordset
        With LclVerRS
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            ' The assignment replaces the recordset configured just above with the one Execute
            ' returns. The subquery picks the row or rows with the latest Updated value; if
            ' several tie, only the first is read.
            LclVerRS = oConn.Execute("SELECT Version From Version where Updated = (select max(Updated) from Version);")
        End With

210:    RmtVerRS = New ADODB.Recordset
        With RmtVerRS
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            RmtVerRS = oRemoteConn.Execute("SELECT Version From Version where Updated = (select max(Updated) from Version);")
        End With

300:    With LclVerRS
310:        sLocalVer = Trim(.Fields("Version").Value)
        End With
        With RmtVerRS
            sRemoteVer = Trim(.Fields("Version").Value)
        End With

320:    If StrComp(sLocalVer, sRemoteVer, CompareMethod.Text) = 0 Then
            bValue = True
        End If

900:    LclVerRS.Close()
        LclVerRS = Nothing
910:    RmtVerRS.Close()
        RmtVerRS = Nothing

        Return bValue

Err_sync:
        Return bValue
    End Function

    ''' <summary>
    ''' Created acts as the row identity on both sides, so two owners created at the same instant
    ''' cannot be told apart here.
    ''' </summary>
    Private Function SyncLandOwner() As Integer

        On Error GoTo Err_sync

100:    Dim irecords As Integer = 0

110:    Dim LclLndOwnersRS As New ADODB.Recordset
        Dim RmtLndOwnersRS As New ADODB.Recordset
        Dim LclCmd As New ADODB.Command
        Dim RmtCmd As New ADODB.Command

200:    LclLndOwnersRS = New ADODB.Recordset
        With LclLndOwnersRS
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
        End With
        ' Ordering by Created makes the rows go oldest first.
        LclLndOwnersRS = oConn.Execute("select * from LandOwners order by Created;")
210:    If Not LclLndOwnersRS.EOF Then LclLndOwnersRS.MoveFirst()
        Do While Not LclLndOwnersRS.EOF
220:        RmtLndOwnersRS = New ADODB.Recordset
            With RmtLndOwnersRS
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
                .LockType = ADODB.LockTypeEnum.adLockOptimistic
            End With
            ' The # delimiters make Created an Access-style date literal, written month first.
            RmtLndOwnersRS = oRemoteConn.Execute("select * from LandOwners where Created = #" & SqlDate(LclLndOwnersRS.Fields("Created").Value) & "#;")
230:        If RmtLndOwnersRS.EOF Then
                oCmd = New ADODB.Command
                With oCmd
                    .ActiveConnection = oRemoteConn
                    .CommandTimeout = iTimeout
                    .CommandType = ADODB.CommandTypeEnum.adCmdText
                    ' Each text field passes through SqlText before it is placed between quotes.
                    ' Created and LastUpdate are inserted in their default string form.
                    .CommandText = "insert into LandOwners (Name,AddressLine1,AddressLine2,City,State,PostalCode,Phone,EmailAddress,Created,LastUpdate) values ('" & SqlText(LclLndOwnersRS.Fields("Name").Value) & "','" & SqlText(LclLndOwnersRS.Fields("AddressLine1").Value) & "','" & SqlText(LclLndOwnersRS.Fields("AddressLine2").Value) & "','" & SqlText(LclLndOwnersRS.Fields("City").Value) & "','" & SqlText(LclLndOwnersRS.Fields("State").Value) & "','" & SqlText(LclLndOwnersRS.Fields("PostalCode").Value) & "','" & SqlText(LclLndOwnersRS.Fields("Phone").Value) & "','" & SqlText(LclLndOwnersRS.Fields("EmailAddress").Value) & "','" & LclLndOwnersRS.Fields("Created").Value & "','" & LclLndOwnersRS.Fields("LastUpdate").Value & "');"
                    .Execute()
                End With
                ' Each insert or update on either side adds one to the count the caller receives.
                irecords += 1
                oCmd = Nothing
            Else
240:            If CDate(RmtLndOwnersRS.Fields("LastUpdate").Value) < CDate(LclLndOwnersRS.Fields("LastUpdate").Value) Then
                    oCmd = New ADODB.Command
                    With oCmd
                        .ActiveConnection = oRemoteConn
                        .CommandTimeout = iTimeout
                        .CommandType = ADODB.CommandTypeEnum.adCmdText
                        .CommandText = "Update LandOwners" & _
                                       " set Name = '" & SqlText(LclLndOwnersRS.Fields("Name").Value) & _
                                       "', AddressLine1 = '" & SqlText(LclLndOwnersRS.Fields("AddressLine1").Value) & _
                                       "', AddressLine2 = '" & SqlText(LclLndOwnersRS.Fields("AddressLine2").Value) & _
                                       "', City = '" & SqlText(LclLndOwnersRS.Fields("City").Value) & _
                                       "', State = '" & SqlText(LclLndOwnersRS.Fields("State").Value) & _
                                       "', PostalCode = '" & SqlText(LclLndOwnersRS.Fields("PostalCode").Value) & _
                                       "', Phone = '" & SqlText(LclLndOwnersRS.Fields("Phone").Value) & _
                                       "', EmailAddress = '" & SqlText(LclLndOwnersRS.Fields("EmailAddress").Value) & _
                                       "', LastUpdate = '" & LclLndOwnersRS.Fields("LastUpdate").Value & _
                                       "' where Created = #" & SqlDate(LclLndOwnersRS.Fields("Created").Value) & "#;"
                        .Execute()
                    End With
                    irecords += 1
                    oCmd = Nothing
                End If
250:            If CDate(RmtLndOwnersRS.Fields("LastUpdate").Value) > CDate(LclLndOwnersRS.Fields("LastUpdate").Value) Then
                    oCmd = New ADODB.Command
                    With oCmd
                        .ActiveConnection = oConn
                        .CommandTimeout = iTimeout
                        .CommandType = ADODB.CommandTypeEnum.adCmdText
                        ' The WHERE clause matches on Created alone, so every local row sharing
                        ' that Created value receives these values.
                        .CommandText = "Update LandOwners" & _
                                       " set Name = '" & SqlText(RmtLndOwnersRS.Fields("Name").Value) & _
                                       "', AddressLine1 = '" & SqlText(RmtLndOwnersRS.Fields("AddressLine1").Value) & _
                                       "', AddressLine2 = '" & SqlText(RmtLndOwnersRS.Fields("AddressLine2").Value) & _
                                       "', City = '" & SqlText(RmtLndOwnersRS.Fields("City").Value) & _
                                       "', State = '" & SqlText(RmtLndOwnersRS.Fields("State").Value) & _
                                       "', PostalCode = '" & SqlText(RmtLndOwnersRS.Fields("PostalCode").Value) & _
                                       "', Phone = '" & SqlText(RmtLndOwnersRS.Fields("Phone").Value) & _
                                       "', EmailAddress = '" & SqlText(RmtLndOwnersRS.Fields("EmailAddress").Value) & _
                                       "', LastUpdate = '" & RmtLndOwnersRS.Fields("LastUpdate").Value & _
                                       "' where Created = #" & SqlDate(RmtLndOwnersRS.Fields("Created").Value) & "#;"
                        .Execute()
                    End With
                    irecords += 1
                    oCmd = Nothing
                End If
            End If
299:        RmtLndOwnersRS.Close()
            RmtLndOwnersRS = Nothing
            LclLndOwnersRS.MoveNext()
        Loop
        LclLndOwnersRS.Close()
        LclLndOwnersRS = Nothing

300:    RmtLndOwnersRS = New ADODB.Recordset
        With RmtLndOwnersRS
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
        End With
        ' Rows that the first pass inserted remotely are found again in the local lookup below, so
        ' they are not copied back.
        RmtLndOwnersRS = oRemoteConn.Execute("select * from LandOwners order by Created;")
310:    Do While Not RmtLndOwnersRS.EOF
320:        LclLndOwnersRS = New ADODB.Recordset
            With LclLndOwnersRS
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
                .LockType = ADODB.LockTypeEnum.adLockOptimistic
            End With
            ' Only missing rows are handled in this pass. Rows present on both sides were already
            ' reconciled by LastUpdate in the first pass.
            LclLndOwnersRS = oConn.Execute("select * from LandOwners where Created = #" & SqlDate(RmtLndOwnersRS.Fields("Created").Value) & "#;")
330:        If LclLndOwnersRS.EOF Then
                oCmd = New ADODB.Command
                With oCmd
                    .ActiveConnection = oConn
                    .CommandTimeout = iTimeout
                    .CommandType = ADODB.CommandTypeEnum.adCmdText
                    .CommandText = "insert into LandOwners (Name,AddressLine1,AddressLine2,City,State,PostalCode,Phone,EmailAddress,Created,LastUpdate) values ('" & SqlText(RmtLndOwnersRS.Fields("Name").Value) & "','" & SqlText(RmtLndOwnersRS.Fields("AddressLine1").Value) & "','" & SqlText(RmtLndOwnersRS.Fields("AddressLine2").Value) & "','" & SqlText(RmtLndOwnersRS.Fields("City").Value) & "','" & SqlText(RmtLndOwnersRS.Fields("State").Value) & "','" & SqlText(RmtLndOwnersRS.Fields("PostalCode").Value) & "','" & SqlText(RmtLndOwnersRS.Fields("Phone").Value) & "','" & SqlText(RmtLndOwnersRS.Fields("EmailAddress").Value) & "','" & RmtLndOwnersRS.Fields("Created").Value & "','" & RmtLndOwnersRS.Fields("LastUpdate").Value & "');"
                    .Execute()
                End With
                ' A row pulled in here counts the same as one pushed in the first pass.
                irecords += 1
                oCmd = Nothing
            End If
399:        LclLndOwnersRS.Close()
            LclLndOwnersRS = Nothing
            RmtLndOwnersRS.MoveNext()
        Loop
        RmtLndOwnersRS.Close()
        RmtLndOwnersRS = Nothing
999:    Return irecords
Err_sync:
        ' Err.Erl gives the most recent numeric line label before the failure. For example, an
        ' error while executing the remote insert reports 230.
        MsgBox("Error (" & Str(Err.Erl) & "): " & Err.Description)
        ' Returning -1 lets the caller tell a failure apart from a run that changed nothing and
        ' returned 0.
        Return -1
    End Function
End Class
