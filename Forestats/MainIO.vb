' Reads and writes surveyor and state records in a local Access database through ADO, using one
' shared connection that each routine opens on demand through EstablishConnection and leaves open.
' The read routines copy recordset rows into DataTables or a SortedList for the caller.
' SurveyorSave validates a DataRow, asks StatesCheckUSA whether to apply US or international
' postal-code rules, and then inserts or updates the row with positional parameters. The oRS and
' oCmd fields are reused by every routine, so calls are not meant to overlap. A separate remote
' connection can be opened against another database file by path.
Partial Public Class MainIO

#Region "Variables and Constants"
  'Constants
  Public Const sWebsite As String = "http://www.vendor.example/"
  Const sExecutable As String = "ForeSTats.exe"
  Public Const sChangeNotificationTitle As String = "Change Notification"
  Public Const sChangeNotificationMessage As String = "Changes have been made.  Do you wish to save them before continuing?"
  Public Const sDeleteNotificationTitle As String = "Delete Notification"
  Public Const sDeleteNotificationMessage As String = "Do you wish delete all information related to this record?"
  Public Const sVersion As String = "2.021"
  Public Const sConnectionErrorTitle As String = "Error Connection"
  Public Const sConnectionErrorMessage As String = "Error when connecting to data.  Please retry."
  Private Const sConnect As String = "Driver={Microsoft Access Driver (*.mdb)};DBQ=ForeSTats.mdb"
  Private Const sDatabase As String = "ForeSTats.mdb"
  Private Const sPassword As String = "<database-password>"

  ''' <summary>
  ''' Shared by every routine; EstablishConnection opens it on first use and only CloseConnection
  ''' closes it.
  ''' </summary>
  Private oConn As ADODB.Connection = New ADODB.Connection
  Private oCmd As ADODB.Command = New ADODB.Command
  Private oRS As ADODB.Recordset = New ADODB.Recordset

  ''' <summary>
  ''' Kept apart from oConn so a second database file can be open at the same time as the local one.
  ''' </summary>
  Private oRemoteConn As ADODB.Connection = New ADODB.Connection
  ''' <summary>
  ''' EstablishRemoteConnection appends the database file path to this prefix to form the full
  ''' connection string.
  ''' </summary>
  Private Const sRemoteConnect As String = "Driver={Microsoft Access Driver (*.mdb)};DBQ="

  ''' <summary>
  ''' Prefixes every validation and connection message from SurveyorSave, where any non-empty return
  ''' means the record was not written.
  ''' </summary>
  Private Const sErrorStatement As String = "Error during save: "
#End Region

#Region "Variable Routines"
  ''' <summary>
  ''' Returns True at once if the shared connection is already open, so callers can invoke it before
  ''' every query without reopening it; any failure to open is swallowed and reported only as False.
  ''' </summary>
  Public Function EstablishConnection() As Boolean
    EstablishConnection = False

    If oConn.State = ADODB.ObjectStateEnum.adStateOpen Then
      EstablishConnection = True
    Else
      Try
        ' iTimeout is used as seconds for both the command and connection timeouts.
        oConn.CommandTimeout = iTimeout
        oConn.ConnectionTimeout = iTimeout
        oConn.Open(sConnect, , sPassword)
        EstablishConnection = True
      Catch ex As Exception
        EstablishConnection = False
      End Try
    End If

  End Function

  ''' <summary>
  ''' Errors from Close, such as closing a connection that was never opened, are ignored.
  ''' </summary>
  Public Sub CloseConnection()
    Try
      oConn.Close()
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' An already-open remote connection is reused and reported as True whatever sMDB is passed, so
  ''' switching to another file requires closing the current one first.
  ''' </summary>
  Public Function EstablishRemoteConnection(ByVal sMDB As String) As Boolean
    EstablishRemoteConnection = False

    If oRemoteConn.State = ADODB.ObjectStateEnum.adStateOpen Then
      EstablishRemoteConnection = True
    Else
      Dim sConnectString As String = sRemoteConnect & sMDB
      Try
        oRemoteConn.CommandTimeout = iTimeout
        oRemoteConn.ConnectionTimeout = iTimeout
        oRemoteConn.Open(sConnectString, , sPassword)
        EstablishRemoteConnection = True
      Catch ex As Exception
        EstablishRemoteConnection = False
      End Try
    End If

  End Function

  Public Sub CloseRemoteConnection()
    oRemoteConn.Close()
  End Sub
#End Region

#Region "Surveyor Variables  and Routines"
  ''' <summary>
  ''' Builds a DataTable with fixed column names and types, so callers get the same shape whether
  ''' the rows come from the database or from the placeholder; returns Nothing when no connection
  ''' can be made.
  ''' </summary>
  Public Function SurveyorRead() As DataTable
    Dim dt As New DataTable
    Dim dr As DataRow

    dt.Columns.Add("ID", Type.GetType("System.Int32"))
    dt.Columns.Add("LastName", Type.GetType("System.String"))
    dt.Columns.Add("FirstName", Type.GetType("System.String"))
    dt.Columns.Add("AddressLine1", Type.GetType("System.String"))
    dt.Columns.Add("AddressLine2", Type.GetType("System.String"))
    dt.Columns.Add("City", Type.GetType("System.String"))
    dt.Columns.Add("State", Type.GetType("System.String"))
    dt.Columns.Add("PostalCode", Type.GetType("System.String"))
    dt.Columns.Add("Phone", Type.GetType("System.String"))
    dt.Columns.Add("EMailAddress", Type.GetType("System.String"))

    If EstablishConnection() Then
      oRS = New ADODB.Recordset
      oRS.CursorLocation = ADODB.CursorLocationEnum.adUseClient
      oRS.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
      oRS.LockType = ADODB.LockTypeEnum.adLockOptimistic

      ' Order by 1 sorts on the first column of the Surveyor table.
      oRS = oConn.Execute("select * from Surveyor order by 1;")
      ' With no surveyors, a single blank row with ID 0 is returned; SurveyorSave treats ID 0 as a
      ' new record, so saving that row inserts instead of updating.
      If oRS.EOF Then
        dr = dt.NewRow
        dr("ID") = 0
        dr("LastName") = ""
        dr("FirstName") = ""
        dr("AddressLine1") = ""
        dr("AddressLine2") = ""
        dr("City") = ""
        dr("State") = ""
        dr("PostalCode") = ""
        dr("Phone") = ""
        dr("EMailAddress") = ""
        dt.Rows.Add(dr)
      Else
        oRS.MoveFirst()
        Do While Not oRS.EOF
          dr = dt.NewRow
          dr("ID") = oRS.Fields("ID").Value
          dr("LastName") = oRS.Fields("LastName").Value
          dr("FirstName") = oRS.Fields("FirstName").Value
          dr("AddressLine1") = oRS.Fields("AddressLine1").Value
          dr("AddressLine2") = oRS.Fields("AddressLine2").Value
          dr("City") = oRS.Fields("City").Value
          dr("State") = oRS.Fields("State").Value
          dr("PostalCode") = oRS.Fields("PostalCode").Value
          dr("Phone") = oRS.Fields("Phone").Value
          dr("EMailAddress") = oRS.Fields("EMailAddress").Value
          dt.Rows.Add(dr)
          oRS.MoveNext()
        Loop
      End If

      SurveyorRead = dt
      oRS.Close()
    Else
      SurveyorRead = Nothing
    End If
  End Function

  ''' <summary>
  ''' Returns the alphabetically first State among all surveyors, or an empty string when there are
  ''' none or no connection; it does not select a particular surveyor.
  ''' </summary>
  Public Function SurveyorState() As String
    If EstablishConnection() Then
      oRS = New ADODB.Recordset
      oRS.CursorLocation = ADODB.CursorLocationEnum.adUseClient
      oRS.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
      oRS.LockType = ADODB.LockTypeEnum.adLockOptimistic

      oRS = oConn.Execute("select State from Surveyor order by 1;")
      If oRS.RecordCount = 0 Or oRS.EOF Then
        SurveyorState = ""
      Else
        oRS.MoveFirst()

        SurveyorState = oRS.Fields("State").Value
      End If
      oRS.Close()
    Else
      SurveyorState = ""
    End If
  End Function

  ''' <summary>
  ''' Returns an empty string on success; otherwise it returns the message for the first failing
  ''' check, a connection failure, or an internal error tagged with the label Erl reports.
  ''' </summary>
  Public Function SurveyorSave(ByVal drSurveyor As DataRow) As String
    ' The numbered labels exist so that Erl in Err_Handler can report the step that raised an
    ' error, for example Internal Error (440) for a failure during Execute.
    On Error GoTo Err_Handler
100:
110:
    Dim bResult As Boolean
    Dim iLoc As Integer
    Dim sZip As String
    Dim sDash As String
    Dim sZipPlus As String
    Dim sPCode As String
    Dim sVerifyLast As String

    ' An empty result means every check passed; each failing check sets a message and jumps to
    ' ExitRoutine, which then skips the save.
    SurveyorSave = ""

200: If Len(Trim(drSurveyor("LastName"))) = 0 Then
      SurveyorSave = sErrorStatement & "Please verify last name is entered"
      GoTo ExitRoutine
    End If

210: If Len(Trim(drSurveyor("FirstName"))) = 0 Then
      SurveyorSave = sErrorStatement & "Please verify fist name is entered"
      GoTo ExitRoutine
    End If
220: If Len(Trim(drSurveyor("AddressLine1"))) = 0 Then
      SurveyorSave = sErrorStatement & "Please verify first line of address is entered"
      GoTo ExitRoutine
    End If
230: If Len(Trim(drSurveyor("City"))) = 0 Then
      SurveyorSave = sErrorStatement & "Please verify city is entered"
      GoTo ExitRoutine
    End If

240: If Len(Trim(drSurveyor("State"))) <> 2 Then
      SurveyorSave = sErrorStatement & "Please verify state is entered"
      GoTo ExitRoutine
    End If

250: bResult = StatesCheckUSA(Trim(drSurveyor("State")))

260: If bResult Then
      ' US states accept either five digits, such as 12345, or the ten-character ZIP+4 form, such
      ' as 12345-6789, which is split below into digits, dash and digits.
      If Len(Trim(drSurveyor("PostalCode"))) = 5 Then
        If Not (Trim(drSurveyor("PostalCode")) Like "#####") Then
          SurveyorSave = sErrorStatement & "Please verify postal code is entered correctly"
          GoTo ExitRoutine
        End If
      ElseIf Len(Trim(drSurveyor("PostalCode"))) = 10 Then
        sZip = Mid(Trim(drSurveyor("PostalCode")), 1, 5)
        sDash = Mid(Trim(drSurveyor("PostalCode")), 6, 1)
        sZipPlus = Mid(Trim(drSurveyor("PostalCode")), 7, 4)

        ' StrComp returns 0 only for an exact dash in position 6; IsNumeric checks the two digit
        ' groups around it.
        If (StrComp(sDash, "-") <> 0) Or (Not IsNumeric(sZip)) Or (Not IsNumeric(sZipPlus)) Then
          SurveyorSave = sErrorStatement & "Please verify postal code is entered correctly"
          GoTo ExitRoutine
        End If

      Else
        SurveyorSave = sErrorStatement & "Please verify zip or postal codes is entered"
        GoTo ExitRoutine
      End If
    Else ' International
      ' The uppercased, trimmed value is written back into the caller's row, so this normalised
      ' form is also what gets saved.
      drSurveyor("PostalCode") = Trim(UCase(drSurveyor("PostalCode")))

      ' Only a seven-character value can pass; requiring both the first and the last space to be
      ' at position 4 ensures there is exactly one space, in the middle.
      If Len(drSurveyor("PostalCode")) = 7 Then
        sVerifyLast = Trim(drSurveyor("PostalCode"))
        iLoc = InStr(sVerifyLast, " ")

        If iLoc = 4 Then
          iLoc = InStrRev(sVerifyLast, " ")
          If iLoc = 4 Then
            ' Position 4 is the space; positions 1, 3 and 6 must be non-numeric and positions 2, 5
            ' and 7 numeric, so for example A1B 2C3 is accepted.
            If Not (IsNumeric(Mid(drSurveyor("PostalCode"), 1, 1))) And _
              (IsNumeric(Mid(drSurveyor("PostalCode"), 2, 1))) And _
              Not (IsNumeric(Mid(drSurveyor("PostalCode"), 3, 1))) And _
              (IsNumeric(Mid(drSurveyor("PostalCode"), 5, 1))) And _
              Not (IsNumeric(Mid(drSurveyor("PostalCode"), 6, 1))) And _
              (IsNumeric(Mid(drSurveyor("PostalCode"), 7, 1))) Then
              GoTo ZipExists
            End If
          End If
        End If
      End If

      ' Reached by every international code that fails any step of the pattern check.
      SurveyorSave = sErrorStatement & "Please verify zip or postal codes is entered"
      GoTo ExitRoutine
    End If
' Both postal-code branches arrive here once the code is accepted.
ZipExists:
270: If Len(Trim(drSurveyor("Phone"))) = 0 Then
      SurveyorSave = sErrorStatement & "Please verify phone number is entered"
      GoTo ExitRoutine
    End If

280: If Len(Trim(drSurveyor("EMailAddress"))) = 0 Then
      SurveyorSave = sErrorStatement & "Please verify e-mail is entered"
      GoTo ExitRoutine
    End If
290: If InStr(drSurveyor("EMailAddress"), "@") = 0 Then
      SurveyorSave = sErrorStatement & "Please verify e-mail is entered correctly"
      GoTo ExitRoutine
    End If

300:


' Every validation failure, and the normal end of validation, meets here; the save runs only if
' SurveyorSave is still empty.
ExitRoutine:
400: If Len(Trim(SurveyorSave)) = 0 Then ' Save Record
      If Not EstablishConnection() Then
        SurveyorSave = sErrorStatement & "Connection could not be established"
      Else
410:    oCmd = New ADODB.Command

        ' A fresh command for each save keeps parameters from an earlier call out of this one.
        oCmd.ActiveConnection = oConn
        oCmd.CommandTimeout = iTimeout
        oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText

420:    If drSurveyor("ID") = 0 Then ' Save is required
          ' Nine placeholders, matched by position to the parameters appended below.
          oCmd.CommandText = "insert into Surveyor (" & _
                              "LastName,FirstName,AddressLine1,AddressLine2,City,State," & _
                              "PostalCode,Phone,EMailAddress" & _
                              ") values (?,?,?,?,?,?,?,?,?);"
430:
        Else
          ' The same nine fields, plus a tenth placeholder for ID in the where clause.
          oCmd.CommandText = "update Surveyor set " & _
                             "LastName = ?, FirstName = ?, AddressLine1 = ?, AddressLine2 = ?, " & _
                             "City = ?, State = ?, PostalCode = ?, Phone = ?, EMailAddress = ? " & _
                             "where ID = ?;"
        End If
        ' ADO binds the ? placeholders by order, not by name, so this append order must match the
        ' column order in both statements.
        AppendTextParameter(oCmd, "LastName", drSurveyor("LastName"))
        AppendTextParameter(oCmd, "FirstName", drSurveyor("FirstName"))
        AppendTextParameter(oCmd, "AddressLine1", drSurveyor("AddressLine1"))
        AppendTextParameter(oCmd, "AddressLine2", drSurveyor("AddressLine2"))
        AppendTextParameter(oCmd, "City", drSurveyor("City"))
        AppendTextParameter(oCmd, "State", drSurveyor("State"))
        AppendTextParameter(oCmd, "PostalCode", drSurveyor("PostalCode"))
        AppendTextParameter(oCmd, "Phone", drSurveyor("Phone"))
        AppendTextParameter(oCmd, "EMailAddress", drSurveyor("EMailAddress"))
        ' The ID parameter goes last to match the where clause and is added only for updates,
        ' because the insert has only nine placeholders.
        If drSurveyor("ID") <> 0 Then
          oCmd.Parameters.Append(oCmd.CreateParameter("ID", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, , CInt(drSurveyor("ID"))))
        End If
440:    oCmd.Execute()
      End If
    End If

' Successful saves and validation failures leave here with the return message already set.
Err_Handler_Exit:
999: Exit Function

Err_Handler:
    ' Erl gives the last numbered label passed before the error; for example, 250 means the state
    ' lookup failed.
    Return "Internal Error (" & Erl() & "): " & Err.Description
  End Function

  ''' <summary>
  ''' Converts Nothing or DBNull to an empty string and sizes the varchar parameter to the value's
  ''' length, kept at least 1 so an empty value still has a nonzero size.
  ''' </summary>
  Private Sub AppendTextParameter(ByVal oCommand As ADODB.Command, ByVal sName As String, ByVal oValue As Object)
    Dim sValue As String = If(IsDBNull(oValue) OrElse oValue Is Nothing, "", CStr(oValue))
    oCommand.Parameters.Append(oCommand.CreateParameter(sName, ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, sValue.Length), sValue))
  End Sub
#End Region

#Region "States Variables and Routines"
  ''' <summary>
  ''' Returns an empty table when States has no rows and Nothing when no connection can be made;
  ''' rows are grouped by the USA flag, then sorted by name within each group.
  ''' </summary>
  Public Function StatesRead() As DataTable
    StatesRead = New DataTable
    Dim dr As DataRow

    StatesRead.Columns.Add("Abbreviation", Type.GetType("System.String"))
    StatesRead.Columns.Add("Name", Type.GetType("System.String"))
    StatesRead.Columns.Add("USA", Type.GetType("System.Boolean"))

    If EstablishConnection() Then
      oRS = New ADODB.Recordset
      oRS.CursorLocation = ADODB.CursorLocationEnum.adUseClient
      oRS.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
      oRS.LockType = ADODB.LockTypeEnum.adLockOptimistic

      oRS = oConn.Execute("select * from States order by USA, Name;")
      If Not oRS.EOF Then
        oRS.MoveFirst()
        Do While Not oRS.EOF
          dr = StatesRead.NewRow
          dr("Abbreviation") = oRS.Fields("Abbreviation").Value
          dr("Name") = oRS.Fields("Name").Value
          dr("USA") = oRS.Fields("USA").Value
          StatesRead.Rows.Add(dr)
          oRS.MoveNext()
        Loop
      End If

      oRS.Close()
    Else
      Return Nothing
    End If
  End Function

  ''' <summary>
  ''' Maps each abbreviation to its USA flag; SortedList.Add throws on a repeated key, so
  ''' abbreviations must be unique in States. An empty list is returned when no connection can be
  ''' made.
  ''' </summary>
  Public Function StatesList() As SortedList
    Dim slComboList As New SortedList

    If EstablishConnection() Then
      oRS = New ADODB.Recordset
      oRS.CursorLocation = ADODB.CursorLocationEnum.adUseClient
      oRS.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
      oRS.LockType = ADODB.LockTypeEnum.adLockOptimistic

      oRS = oConn.Execute("select * from States order by Abbreviation, USA;")

      oRS.MoveFirst()
      Do While Not oRS.EOF
        slComboList.Add(oRS.Fields("Abbreviation").Value, oRS.Fields("USA").Value)
        oRS.MoveNext()
      Loop

      oRS.Close()
    End If

    Return slComboList
  End Function

  ''' <summary>
  ''' Defaults to True, so an unknown abbreviation or a failed connection makes SurveyorSave apply
  ''' the US postal-code rules.
  ''' </summary>
  Private Function StatesCheckUSA(ByVal sAbbreviation As String) As Boolean
    StatesCheckUSA = True

    If EstablishConnection() Then
      oRS = New ADODB.Recordset
      oRS.CursorLocation = ADODB.CursorLocationEnum.adUseClient
      oRS.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
      oRS.LockType = ADODB.LockTypeEnum.adLockOptimistic

      Dim oStateCmd As New ADODB.Command
      oStateCmd.ActiveConnection = oConn
      oStateCmd.CommandType = ADODB.CommandTypeEnum.adCmdText
      oStateCmd.CommandText = "select USA from States where Abbreviation = ?;"
      ' The abbreviation is bound as a parameter rather than concatenated into the SQL text.
      oStateCmd.Parameters.Append(oStateCmd.CreateParameter("Abbreviation", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 255, sAbbreviation))
      oRS = oStateCmd.Execute()

      ' The loop runs at most once and reads only the first matching row; when nothing matches it
      ' is skipped and the default of True stands.
      Do While Not oRS.EOF
        oRS.MoveFirst()
        StatesCheckUSA = oRS.Fields("USA").Value
        Exit Do
      Loop

      oRS.Close()
    End If
  End Function
#End Region

End Class
