Imports ADODB

Partial Public Class MainIO


    ''' <summary>
    ''' Checks the landowner fields in a fixed order and stops at the first failure, then inserts or
    ''' updates the LandOwners row. On success it returns the row's Created as text: the new
    ''' timestamp for an insert, or the existing value for an update. On failure it returns a
    ''' message starting with Error during save or Internal Error. Callers must therefore tell
    ''' success apart by that text, not by an empty string.
    ''' </summary>
    Public Function LandOwnersSave(ByVal drLandOwners As System.Data.DataRow) As String
        ' Any run-time error jumps to ErrorHandler, and Err.Erl reports the last numbered label
        ' passed, so a failure in oCmd.Execute comes back as Internal Error (440).
        On Error GoTo ErrorHandler
100:
110:
        Dim iPos As Integer = 0
        Dim bUSA As Boolean

        Dim sResult As String = ""

200:
        If Len(Trim(drLandOwners.Item("Name"))) = 0 Then
            sResult = "Error during save: Please verify name is entered"
        Else
210:
            If Len(Trim(drLandOwners.Item("AddressLine1"))) = 0 Then
                sResult = "Error during save: Please verify first line of address is entered"
            Else
220:
                If Len(Trim(drLandOwners.Item("City"))) = 0 Then
                    sResult = "Error during save: Please verify city is entered"
                Else
230:
                    ' The state must be exactly two characters once trimmed; an empty value or a
                    ' three-letter value fails here.
                    If Not Len(Trim(drLandOwners.Item("State"))) = 2 Then
                        sResult = "Error during save: Please verify state is entered"
                    Else
240:
                        ' The result of StatesCheckUSA picks the postal code rules. True takes the
                        ' five- or ten-character zip checks, and False falls through to the
                        ' seven-character check below.
                        bUSA = StatesCheckUSA(Trim(drLandOwners.Item("State")))
250:
                        If bUSA Then
                            ' A five-character code must be five digits to match Like "#####":
                            ' 12345 passes, and 1234A fails.
                            If Len(Trim(drLandOwners.Item("PostalCode"))) = 5 Then
                                If Not Trim(drLandOwners.Item("PostalCode")) Like "#####" Then
                                    sResult = "Error during save: Please verify postal code is entered correctly"
                                    GoTo ErrorSuppress
                                Else
                                    GoTo NoError
                                End If
                            Else
                                ' In the USA branch, any length other than 5 or 10 goes straight
                                ' to the missing-code message, e.g. a six-digit value.
                                If Not Len(Trim(drLandOwners.Item("PostalCode"))) = 10 Then
                                    GoTo NoPostal
                                Else
                                    Dim sZip As String
                                    Dim sDash As String
                                    Dim sZipPlus As String

                                    ' A ten-character code is split into three parts: 12345-6789
                                    ' gives 12345, - and 6789, and all three checks must pass.
                                    sZip = Mid(Trim(drLandOwners.Item("PostalCode")), 1, 5)
                                    sDash = Mid(Trim(drLandOwners.Item("PostalCode")), 6, 1)
                                    sZipPlus = Mid(Trim(drLandOwners.Item("PostalCode")), 7, 4)

                                    If Not StrComp(sDash, "-") = 0 Or Not IsNumeric(sZip) Or Not IsNumeric(sZipPlus) Then
                                        sResult = "Error during save: Please verify postal code is entered correctly"
                                        GoTo ErrorSuppress
                                    Else
                                        GoTo NoError
                                    End If
                                End If
                            End If
                        End If

                        ' Only non-USA states reach this point, because every USA branch above
                        ' ends in a jump.
                        Dim sPostalCode As String

                        ' This trim and upper-casing is written into the caller's row, because the
                        ' copy that protects that row is made only further down.
                        drLandOwners.Item("PostalCode") = Trim(UCase(drLandOwners.Item("PostalCode")))
                        ' A seven-character code must have its only space at position 4, since
                        ' both InStr and InStrRev must find it there. It also needs non-digits at
                        ' positions 1, 3 and 6 and digits at 2, 5 and 7. For example, a1b 2c3
                        ' becomes A1B 2C3 and passes, while 12B 2C3 falls through to NoPostal.
                        If Len(drLandOwners.Item("PostalCode")) = 7 Then
                            sPostalCode = Trim(drLandOwners.Item("PostalCode"))
                            iPos = InStr(sPostalCode, " ")
                            If iPos = 4 Then
                                iPos = InStrRev(sPostalCode, " ")
                                If iPos = 4 Then
                                    If Not IsNumeric(Mid(drLandOwners.Item("PostalCode"), 1, 1)) And _
                                        IsNumeric(Mid(drLandOwners.Item("PostalCode"), 2, 1)) And _
                                        Not IsNumeric(Mid(drLandOwners.Item("PostalCode"), 3, 1)) And _
                                            IsNumeric(Mid(drLandOwners.Item("PostalCode"), 5, 1)) And _
                                        Not IsNumeric(Mid(drLandOwners.Item("PostalCode"), 6, 1)) And _
                                            IsNumeric(Mid(drLandOwners.Item("PostalCode"), 7, 1)) Then
                                        GoTo NoError
                                    End If
                                End If
                            End If
                        End If

' Reached by the jump from a USA code of the wrong length, or by falling through when a non-USA
' code fails the seven-character pattern.
NoPostal:
                        sResult = "Error during save: Please verify zip or postal codes is entered"
                        GoTo ErrorSuppress

NoError:

260:
                        ' Phone is required, but its format is not checked.
                        If Len(Trim(drLandOwners.Item("Phone"))) = 0 Then
                            sResult = "Error during save: Please verify phone number is entered"
                        Else
270:
                            ' E-mail is optional; when present, it only needs an @ somewhere in
                            ' it.
                            If Len(Trim(drLandOwners.Item("EMailAddress"))) > 0 Then
                                If InStr(drLandOwners.Item("EMailAddress"), "@") = 0 Then
                                    sResult = "Error during save: Please verify e-mail is entered correctly"
                                    GoTo ErrorSuppress
                                End If
                            End If
300:
                            ' The quotes are doubled in a copy, so the caller's row keeps its text.
                            Dim drCopy As DataRow = drLandOwners.Table.NewRow
                            drCopy.ItemArray = drLandOwners.ItemArray
                            drLandOwners = drCopy
                            ' Each single quote is doubled so the text stays inside the
                            ' single-quoted literals of the SQL below: Oak's Hill is written as
                            ' Oak''s Hill.
                            drLandOwners.Item("Name") = Replace(drLandOwners.Item("Name"), "'", "''")
                            drLandOwners.Item("AddressLine1") = Replace(drLandOwners.Item("AddressLine1"), "'", "''")
                            drLandOwners.Item("AddressLine2") = Replace(drLandOwners.Item("AddressLine2"), "'", "''")
                            drLandOwners.Item("City") = Replace(drLandOwners.Item("City"), "'", "''")
                            drLandOwners.Item("State") = Replace(drLandOwners.Item("State"), "'", "''")
                            drLandOwners.Item("PostalCode") = Replace(drLandOwners.Item("PostalCode"), "'", "''")
                            drLandOwners.Item("Phone") = Replace(drLandOwners.Item("Phone"), "'", "''")
                            drLandOwners.Item("EMailAddress") = Replace(drLandOwners.Item("EMailAddress"), "'", "''")
                        End If
                    End If
                End If
            End If
        End If
' Every failed check above either jumps here or falls through with sResult set; an empty sResult
' means all checks passed.
ErrorSuppress:
400:
        If Len(Trim(sResult)) = 0 Then
            If Not EstablishConnection() Then
                sResult = "Error during save: Connection could not be established"
            Else
410:
                ' oCmd is a MainIO field rather than a local, so each save replaces the command
                ' left by the previous call.
                oCmd = New ADODB.Command
                oCmd.ActiveConnection = oConn
                oCmd.CommandTimeout = iTimeout
                oCmd.CommandType = CommandTypeEnum.adCmdText

420:
                ' Created serves both as the record key and as the new-record marker. DateDiff
                ' counts days from the start of 1900, so the placeholder New Date(1900, 1, 1)
                ' gives 0 and an insert. A Created from an earlier save gives a large count and an
                ' update.
                If DateDiff(DateInterval.Day, New Date(1900, 1, 1), CType(drLandOwners.Item("Created"), DateTime)) < 1 Then
                    ' Now is read once so that Created and LastUpdate get the same moment, and the
                    ' returned text names that timestamp, the key later updates look up.
                    Dim dtNow As Date = Now

                    oCmd.CommandText = "insert into LandOwners (Name,AddressLine1,AddressLine2,City,State,PostalCode,Phone,EMailAddress,Created,LastUpdate) values ('" & _
                        drLandOwners.Item("Name") & "','" & _
                        drLandOwners.Item("AddressLine1") & "','" & _
                        drLandOwners.Item("AddressLine2") & "','" & _
                        drLandOwners.Item("City") & "','" & _
                        drLandOwners.Item("State") & "','" & _
                        drLandOwners.Item("PostalCode") & "','" & _
                        drLandOwners.Item("Phone") & "','" & _
                        drLandOwners.Item("EMailAddress") & "','" & _
                        dtNow & "','" & _
                        dtNow & _
                        "');"
                    sResult = dtNow.ToString
                Else
430:
                    ' An update rewrites every field and LastUpdate but never Created, which
                    ' selects the row through SqlDate's text inside # delimiters.
                    oCmd.CommandText = "update LandOwners set Name = '" & drLandOwners.Item("Name") & "', " & _
                        "AddressLine1 = '" & drLandOwners.Item("AddressLine1") & "', " & _
                        "AddressLine2 = '" & drLandOwners.Item("AddressLine2") & "', " & _
                        "City = '" & drLandOwners.Item("City") & "', " & _
                        "State = '" & drLandOwners.Item("State") & "', " & _
                        "PostalCode = '" & drLandOwners.Item("PostalCode") & "', " & _
                        "Phone = '" & drLandOwners.Item("Phone") & "', " & _
                        "EMailAddress = '" & drLandOwners.Item("EMailAddress") & "', " & _
                        "LastUpdate = '" & Now() & "' " & _
                        " where Created = #" & SqlDate(drLandOwners.Item("Created")) & "#;"
                    ' Returns the existing key, converted from the row's Date to text.
                    sResult = drLandOwners.Item("Created")
                End If

440:
                ' Both branches share this call; if it fails, ErrorHandler's message replaces the
                ' result prepared above.
                oCmd.Execute()

            End If

        End If
999:
        Return sResult

ErrorHandler:
        ' The message carries the label number and the run-time error's description, e.g. Internal
        ' Error (440) followed by the provider's text.
        Return "Internal Error (" & Err.Erl & "): " & Err.Description


    End Function 'LandOwnersSave

    ''' <summary>
    ''' Reads every property of one landowner, matched on LandOwner equal to the landowner's
    ''' Created. Returns Nothing when no connection can be made, and an empty table with these
    ''' columns when the owner has no properties.
    ''' </summary>
    Public Function PropertiesRead(ByVal dtLandOwner As Date) As DataTable
        Dim dtTemp As DataTable
        Dim drTemp As DataRow

        dtTemp = New DataTable

        ' The columns are defined before connecting, so an empty result still carries the full
        ' schema.
        dtTemp.Columns.Add("State", Type.GetType("System.String"))
        dtTemp.Columns.Add("County", Type.GetType("System.String"))
        dtTemp.Columns.Add("Township", Type.GetType("System.String"))
        dtTemp.Columns.Add("Range", Type.GetType("System.String"))
        dtTemp.Columns.Add("Section", Type.GetType("System.String"))
        dtTemp.Columns.Add("Description", Type.GetType("System.String"))
        dtTemp.Columns.Add("LandOwner", Type.GetType("System.DateTime"))
        dtTemp.Columns.Add("Created", Type.GetType("System.DateTime"))
        dtTemp.Columns.Add("LastUpdate", Type.GetType("System.DateTime"))
        dtTemp.Columns.Add("Timber", Type.GetType("System.Boolean"))

        If Not EstablishConnection() Then
            Return Nothing
        End If

        oRS = New ADODB.Recordset
        oRS.CursorLocation = ADODB.CursorLocationEnum.adUseServer
        oRS.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
        oRS.LockType = ADODB.LockTypeEnum.adLockOptimistic

        ' The numbers in order by refer to the database table's column order under select *, not
        ' to the order of the columns added above.
        oRS = oConn.Execute("select * from Properties where LandOwner = #" & SqlDate(dtLandOwner) & "# order by 1,2,3,4;")

        ' Checking EOF first keeps MoveFirst from running on an empty result.
        If Not oRS.EOF Then

            oRS.MoveFirst()

            Do Until oRS.EOF
                drTemp = dtTemp.NewRow

                ' Fields are copied by name, so the recordset's column order does not matter.
                drTemp.Item("Description") = oRS.Fields("Description").Value
                drTemp.Item("Section") = oRS.Fields("Section").Value
                drTemp.Item("Township") = oRS.Fields("Township").Value
                drTemp.Item("County") = oRS.Fields("County").Value
                drTemp.Item("LandOwner") = oRS.Fields("LandOwner").Value
                drTemp.Item("Created") = oRS.Fields("Created").Value
                drTemp.Item("LastUpdate") = oRS.Fields("LastUpdate").Value
                drTemp.Item("Range") = oRS.Fields("Range").Value
                drTemp.Item("State") = oRS.Fields("State").Value
                drTemp.Item("Timber") = oRS.Fields("Timber").Value

                dtTemp.Rows.Add(drTemp)

                oRS.MoveNext()
            Loop

        End If

        oRS.Close()

        Return dtTemp
    End Function

    ''' <summary>
    ''' Gives the newest property a starting stand and plot. When that property has no stands, it
    ''' saves a Timber stand; when the newest stand then has no plots, it saves a Timber plot. It
    ''' returns True only when that plot is saved. An existing stand or plot, a failed save or any
    ''' error leaves False.
    ''' </summary>
    Public Function PropertiesTimberCreated() As Boolean
100:
        ' Any run-time error jumps straight to ProgramExit, skipping oRS.Close, and returns
        ' whatever bReturn holds at that moment.
        On Error GoTo ProgramExit
        Dim bReturn As Boolean = False
200:

        If Not EstablishConnection() Then GoTo ProgramExit
210:
        oRS = New ADODB.Recordset
        oRS.CursorLocation = ADODB.CursorLocationEnum.adUseServer
        oRS.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
        oRS.LockType = ADODB.LockTypeEnum.adLockOptimistic

        ' max(Created) gives one row even for an empty table, and that row holds Null. Putting the
        ' Null into a Date raises an error, so an empty Properties table ends at ProgramExit with
        ' False.
        oRS = oConn.Execute("select max(Created) from Properties;")
220:
        If Not oRS.EOF Then
            Dim drTemp As DataRow
            Dim dtLastProperty As Date
            Dim dtTemp As DataTable

            oRS.MoveFirst()

            dtLastProperty = oRS.Fields(0).Value
            dtTemp = New DataTable

230:
            ' The new stand row takes its columns from the table StandsRead returns, so every
            ' field set below must exist there.
            dtTemp = StandsRead(dtLastProperty)
            If dtTemp.Rows.Count = 0 Then
                drTemp = dtTemp.NewRow
                ' This is the same 1900 placeholder Created that LandOwnersSave and PlotsSave
                ' treat as a new record.
                drTemp.Item("Created") = New Date(1900, 1, 1)
                drTemp.Item("Property") = dtLastProperty
                drTemp.Item("Description") = "Timber"
                drTemp.Item("GPS") = ""
                drTemp.Item("Acreage") = 1
                drTemp.Item("ReadingDate") = Now
                drTemp.Item("PrismFactor") = 5
                drTemp.Item("Slope") = 1
                drTemp.Item("LastUpdate") = Now
                drTemp.Item("Name") = "Timber"
                drTemp.Item("PracticeID") = 0
                drTemp.Item("PracticeYear") = ""
                drTemp.Item("StandingTree") = True
240:
                ' Here an empty string from StandsSave counts as success.
                If Len(Trim(StandsSave(drTemp))) = 0 Then
300:
                    If EstablishConnection() Then

                        oRS = New ADODB.Recordset
                        oRS.CursorLocation = ADODB.CursorLocationEnum.adUseServer
                        oRS.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
                        oRS.LockType = ADODB.LockTypeEnum.adLockOptimistic

                        ' The newest Created in the whole Stands table is taken to be the stand
                        ' just saved.
                        oRS = oConn.Execute("select max(Created) from Stands;")
310:
                        If Not oRS.EOF Then
                            Dim dtLastStand As Date
                            Dim dtTempPlots As DataTable

                            oRS.MoveFirst()

                            dtLastStand = oRS.Fields(0).Value
                            dtTempPlots = New DataTable

                            dtTempPlots = PlotsRead(dtLastStand)
320:
                            ' A plot is added only when that stand has none.
                            If dtTempPlots.Rows.Count = 0 Then
                                drTemp = dtTempPlots.NewRow
                                drTemp.Item("Created") = New Date(1900, 1, 1)
                                drTemp.Item("Stand") = dtLastStand
                                drTemp.Item("Notes") = "Timber"
                                drTemp.Item("LastUpdate") = Now
330:
                                ' bReturn becomes True only here, when PlotsSave returns an empty
                                ' string.
                                If Len(Trim(PlotsSave(drTemp))) = 0 Then
                                    bReturn = True
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
400:
        ' Closes whichever recordset oRS holds last.
        oRS.Close()
ProgramExit:
999:
        Return bReturn
    End Function


End Class
