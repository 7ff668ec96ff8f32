Imports ADODB
Imports ADODB.CursorLocationEnum
Imports ADODB.CursorTypeEnum
Imports ADODB.LockTypeEnum
Imports ADODB.CommandTypeEnum

Partial Public Class MainIO
    ''' <summary>
    ''' Fallback title when the stored FormulaCode does not map to an entry of UnitOfMeasureList.
    ''' </summary>
    Private Const sMainTitle As String = "ForeSTats"

#Region " Species "

    ''' <summary>
    ''' Returns species ordered by Code, an empty table when there are none, or Nothing when the
    ''' connection fails, so callers must check for Nothing.
    ''' </summary>
    Public Function SpeciesRead() As DataTable
        'This function is used to read all species available to the program.  They are
        'loaded into a data table where they can be queried and executed.
        Dim dtTable As DataTable
        Dim drNewRow As DataRow

        'Prepare the data table
        dtTable = New DataTable
        ' These column names are the keys SpeciesSave reads from the row it is given.
        dtTable.Columns.Add("Code", Type.GetType("System.String"))
        dtTable.Columns.Add("Description", Type.GetType("System.String"))
        dtTable.Columns.Add("TaperFactor", Type.GetType("System.Int32"))

        'Initiate the connection
        If EstablishConnection() Then
            'Prepare and execute the recordset
            oRS = New Recordset
            oRS.CursorLocation = adUseClient
            oRS.CursorType = adOpenDynamic
            oRS.LockType = adLockOptimistic
            oRS = oConn.Execute("select * from Species order by Code;")
            If Not oRS.EOF Then
                oRS.MoveFirst()
                While Not oRS.EOF
                    drNewRow = dtTable.NewRow
                    drNewRow("Code") = oRS.Fields("Code").Value
                    drNewRow("Description") = oRS.Fields("Description").Value
                    drNewRow("TaperFactor") = oRS.Fields("TaperFactor").Value
                    dtTable.Rows.Add(drNewRow)
                    oRS.MoveNext()
                End While
            End If

            SpeciesRead = dtTable
            oRS.Close()
        Else
            SpeciesRead = Nothing
        End If
    End Function

    ''' <summary>
    ''' Unlike SpeciesRead, returns an empty list rather than Nothing when the connection fails.
    ''' </summary>
    Public Function SpeciesList() As SortedList
        Dim sSQL As String
        Dim slList As SortedList = New SortedList

        If EstablishConnection() Then
            oRS = New Recordset
            'Prepare the SQL statement
            sSQL = "select Code from Species order by Code"

            'Execute the statement
            oRS = oConn.Execute(sSQL)

            While Not oRS.EOF
                ' The code is both key and value; SortedList.Add throws on a repeated key and this
                ' function has no error handler, so codes must stay unique.
                slList.Add(oRS.Fields("Code").Value, oRS.Fields("Code").Value)
                oRS.MoveNext()
            End While

            oRS.Close()
        End If

        SpeciesList = slList
    End Function

    ''' <summary>
    ''' Returns an empty string on success, otherwise one message; the checks run in order and stop
    ''' at the first failure. A blank sOrigCode means insert; any other value updates the row whose
    ''' Code equals sOrigCode, so a rename changes the key of that row instead of adding one.
    ''' </summary>
    Public Function SpeciesSave(ByVal sOrigCode As String, ByVal drSpecies As DataRow) As String
        'This function accepts a data row containing the information for a specific species
        'which is then written to the database.  It differentiates between new and altered
        'records by comparing the stored code (string parameter) to the current code.

        On Error GoTo PROC_ERR
        Dim sSQL As String
        Dim sError As String = ""

100:    '-----------------------------------------------------------
        'Verify parameter values
110:    '-----------------------------------------------------------

        '-----------------------------------------------------------
        'If SpeciesRead() just read the data for the specified 
        'Species into a row in the Species table, then you know code
        'will be a string value, though it should never be blank or 
        'empty, nor should it be longer than 4 characters.
        '-----------------------------------------------------------
220:    If Len(Trim(drSpecies("Code"))) = 0 Or Len(Trim(drSpecies("Code"))) > 4 Then
            ' Codes must be 1 to 4 characters after trimming; for example "WO" passes and "WOAK1"
            ' fails.
            sError = "Error during save: Please verify species codes are entered correctly"
230:    ElseIf Len(Trim(drSpecies("Description"))) = 0 Then
            sError = "Error during save: Please verify descriptions are entered"
240:    ElseIf Not IsNumeric(drSpecies("TaperFactor")) Then
            ' This check is what allows TaperFactor to be placed in the SQL below without quotes;
            ' only string values go through SqlText.
            sError = "Error during save: Please verify taper factors are entered"
300:    ElseIf StrComp(sOrigCode, drSpecies("Code"), CompareMethod.Text) <> 0 Then
            'Verify that the code hasn't been used before if this is not an update
310:        If Not EstablishConnection() Then
                sError = "Error during save: Connection could not be established"
                ' Jumps past the recordset close, since no recordset was opened on this path.
                GoTo 999
320:        Else
                oRS = New Recordset
                oRS.CursorLocation = adUseClient
                oRS.CursorType = adOpenDynamic
                oRS.LockType = adLockOptimistic

                ' Reached only when the code differs from sOrigCode ignoring case, so new codes
                ' and renames are looked up, while an unchanged code or a change of case alone
                ' skips this lookup.
                sSQL = "select * from Species where Code = '" & SqlText(drSpecies("Code")) & "';"

                oRS = oConn.Execute(sSQL)

                'Make sure the result is not empty
330:            If oRS.RecordCount > 0 Then
                    ' Leaving sError set skips the write below, since it runs only when sError is
                    ' empty.
                    sError = "Error during save: Code has already been used"
                End If
            End If
        End If

400:    If Len(Trim(sError)) = 0 Then
            'Establish connection to the database and prepare 
            If Not EstablishConnection() Then
                sError = "Error during save: Connection could not be established"
                GoTo 999
            Else
410:            oCmd = New Command
                oCmd.ActiveConnection = oConn
                oCmd.CommandTimeout = iTimeout
                oCmd.CommandType = adCmdText

420:            If Len(Trim(sOrigCode)) = 0 Then
                    oCmd.CommandText = "insert into Species " & _
                        "(Code,Description,TaperFactor) values (" & _
                        "'" & SqlText(drSpecies("Code")) & "'," & _
                        "'" & SqlText(drSpecies("Description")) & "'," & _
                        drSpecies("TaperFactor") & ");"
430:            Else
                    oCmd.CommandText = "update Species set " & _
                        "Code = '" & SqlText(drSpecies("Code")) & "'," & _
                        " Description = '" & SqlText(drSpecies("Description")) & "'," & _
                        " TaperFactor = " & drSpecies("TaperFactor") & _
                        "  where Code = '" & SqlText(sOrigCode) & "';"
                End If

                'The connection is established, now execute the command
440:            oCmd.Execute()
            End If
        End If

500:    If Not oRS Is Nothing AndAlso oRS.State = ObjectStateEnum.adStateOpen Then
            ' oRS is shared across calls and is opened in this function only by the duplicate
            ' lookup, so it may be Nothing or already closed here.
            oRS.Close()
        End If

999:    SpeciesSave = sError

        Exit Function

PROC_ERR:
        ' Any runtime error in the checks or the SQL ends here with the same generic message, so
        ' the caller cannot tell which step failed.
        SpeciesSave = "Error during save: Please retry."
        Exit Function
    End Function

    ''' <summary>
    ''' Returns an empty string even when no row has that code, because the delete does not check
    ''' how many rows it removed.
    ''' </summary>
    Public Function SpeciesDelete(ByVal sCode As String) As String
        On Error GoTo PROC_ERR
        Dim sError As String = ""

100:    '-----------------------------------------------------------
        'Verify parameter values
110:    '-----------------------------------------------------------

        '-----------------------------------------------------------
        'Establish connection to the database and prepare 
        '-----------------------------------------------------------
200:    If Not EstablishConnection() Then
            sError = "Error during save: Connection could not be established"
        Else
210:        oCmd = New Command
            oCmd.ActiveConnection = oConn
            oCmd.CommandTimeout = iTimeout
            oCmd.CommandType = adCmdText

            'Prepare the SQL statement
220:        oCmd.CommandText = "delete from Species where Code = '" & SqlText(sCode) & "';"

            'The connection is established, now execute the command
230:        oCmd.Execute()
        End If

999:    SpeciesDelete = sError

        Exit Function

PROC_ERR:
        SpeciesDelete = "Error during save: Please retry."
        Exit Function
    End Function

    ''' <summary>
    ''' Returns 78 unless a numeric TaperFactor is read for the code, which covers an unknown code,
    ''' a null value, a failed connection and any runtime error.
    ''' </summary>
    Public Function SpeciesTaperFactor(ByVal sCode As String) As Integer
        On Error GoTo PROC_ERR
100:
        Dim sSQL As String
        Dim iTaperFactor As Integer = 78   'Default value if nothing returns

310:    If EstablishConnection() Then
320:        oRS = New Recordset
            oRS.CursorLocation = adUseClient
            oRS.CursorType = adOpenDynamic
            oRS.LockType = adLockOptimistic

            sSQL = "select TaperFactor from Species where Code = '" & SqlText(sCode) & "';"

            oRS = oConn.Execute(sSQL)

            'Make sure the result is not empty
330:        If oRS.RecordCount > 0 Then
                oRS.MoveFirst()

                If IsNumeric(oRS.Fields("TaperFactor").Value) Then
                    'Make sure that the value is not NULL
                    iTaperFactor = oRS.Fields("TaperFactor").Value
                End If
            End If

340:        oRS.Close()
        End If

999:    SpeciesTaperFactor = iTaperFactor

        Exit Function

PROC_ERR:
        SpeciesTaperFactor = iTaperFactor
        Exit Function
    End Function

#End Region

#Region " Unit of Measure "

    ''' <summary>
    ''' An empty UnitOfMeasure table still yields one default row, so callers get at least one row;
    ''' Nothing is returned only when the connection fails.
    ''' </summary>
    Public Function UnitOfMeasureRead() As DataTable
        'This function is used to read the unit of measure settings of the program.  They are
        'loaded into a data table where they can be queried and executed.
        Dim dtTable As DataTable
        Dim drNewRow As DataRow

        'Prepare the data table
        dtTable = New DataTable
        dtTable.Columns.Add("ID", Type.GetType("System.Int32"))
        dtTable.Columns.Add("FormulaCode", Type.GetType("System.Int32"))
        dtTable.Columns.Add("Metric", Type.GetType("System.Boolean"))

        'Initiate the connection
        If EstablishConnection() Then
            'Prepare and execute the recordset
            oRS = New Recordset
            oRS.CursorLocation = adUseClient
            oRS.CursorType = adOpenDynamic
            oRS.LockType = adLockOptimistic
            oRS = oConn.Execute("select * from UnitOfMeasure order by 1;")
            If oRS.EOF Then
                drNewRow = dtTable.NewRow
                ' ID 0 marks the row as not yet stored, which makes UnitOfMeasureSave insert it
                ' instead of updating.
                drNewRow("ID") = 0
                ' FormulaCode 1 selects the first entry of UnitOfMeasureList.
                drNewRow("FormulaCode") = 1
                drNewRow("Metric") = False
                dtTable.Rows.Add(drNewRow)
            Else
                oRS.MoveFirst()
                While Not oRS.EOF
                    drNewRow = dtTable.NewRow
                    drNewRow("ID") = oRS.Fields("ID").Value
                    drNewRow("FormulaCode") = oRS.Fields("FormulaCode").Value
                    drNewRow("Metric") = oRS.Fields("Metric").Value
                    dtTable.Rows.Add(drNewRow)
                    oRS.MoveNext()
                End While
            End If

            UnitOfMeasureRead = dtTable
            oRS.Close()
        Else
            UnitOfMeasureRead = Nothing
        End If
    End Function

    ''' <summary>
    ''' FormulaCode is 1-based into UnitOfMeasureList. For example FormulaCode 2 gives index 1 and
    ''' the title "ForeSTats - Scribner Sampling using Mesavage &amp; Girard (16-ft Logs)", 7 gives
    ''' the user-defined name, and 0 or 8 gives the plain title.
    ''' </summary>
    Public Function UnitOfMeasureTitle() As String
        Dim drTemp As DataRow
        Dim alMeasures As New ArrayList
        Dim dtMeasureRead As New DataTable()
        Dim iMeasureid As Integer

        'Get the list of all the measures and the UnitOfMeasure method from the 
        'database.  Ensure that the id of the unit of measure record will fall
        'in the is able to be referenced in the array list of measures.
        'If not, there is a problem so the generic title "ForeSTats" is assigned
        'to the project.  Otherwise, generate a new title based on the unit of
        'measure record.
        alMeasures = UnitOfMeasureList()
        dtMeasureRead = UnitOfMeasureRead()
        ' Without a connection the read gives Nothing, and the plain title is used.
        If dtMeasureRead Is Nothing Then Return sMainTitle
        ' Row 0 exists whenever the read succeeds, because UnitOfMeasureRead adds a default row
        ' for an empty table; only the first row is used.
        drTemp = dtMeasureRead.Rows(0)

        'Get the specific measure id
        iMeasureid = drTemp("FormulaCode")

        ' Adjust the iMeasureid by subtracting one from it (for you have to 
        'decrement it by one to reference an array list 
        iMeasureid -= 1

        If iMeasureid < 0 Or iMeasureid >= alMeasures.Count Then
            UnitOfMeasureTitle = sMainTitle
        Else
            UnitOfMeasureTitle = "ForeSTats - " & alMeasures.Item(iMeasureid)
        End If
    End Function

    ''' <summary>
    ''' The order of this list fixes what a stored FormulaCode means: 1 to 6 are the built-in scales
    ''' in the order added and 7 is the user-defined entry added last, so inserting or reordering
    ''' entries changes the scale of settings already saved.
    ''' </summary>
    Public Function UnitOfMeasureList() As ArrayList
        Dim dtTempTable As DataTable
        Dim drTempRow As DataRow
        Dim alList As New ArrayList
        Dim sLastMeasure As String

        'Here you add the list of measures offered by the ForeSTats application
        alList.Add("Doyle Sampling using Mesavage & Girard (16-ft Logs)")
        alList.Add("Scribner Sampling using Mesavage & Girard (16-ft Logs)")
        alList.Add("International Sampling using Mesavage & Girard (16-ft Logs)")
        alList.Add("Doyle Sampling using Mesavage & Girard (12-ft Logs)")
        alList.Add("Scribner Sampling using Mesavage & Girard (12-ft Logs)")
        alList.Add("International Sampling using Mesavage & Girard (12-ft Logs)")

        dtTempTable = New DataTable
        dtTempTable = UnitOfMeasureUserDefinedDisplayRead()
        ' Without a connection the read gives Nothing, and the default name is used.
        If dtTempTable Is Nothing Then dtTempTable = New DataTable
        For Each drTempRow In dtTempTable.Rows
            ' Only the first row's DisplayName is used.
            sLastMeasure = drTempRow("DisplayName")
            Exit For
        Next

        ' Also covers an empty display table, where sLastMeasure is never set and Trim of Nothing
        ' gives an empty string.
        If Len(Trim(sLastMeasure)) = 0 Then
            sLastMeasure = "User Defined Unit of Measure"
        End If

        alList.Add(sLastMeasure)

        'Return the list of values
        UnitOfMeasureList = alList
    End Function

    ''' <summary>
    ''' Returns an empty string on success or one error message. A row with ID 0 is inserted; any
    ''' other ID updates the row with that ID. Metric is written as True or False, the same literals
    ''' the TreeClasses queries compare against.
    ''' </summary>
    Public Function UnitOfMeasureSave(ByVal drUnitOfMeasure As DataRow) As String
        'This function accepts a data row containing the information for a specific unit of measure
        'which is then written to the database.
        On Error GoTo PROC_ERR
        Dim sError As String = ""

100:    '-----------------------------------------------------------
        'Verify parameter values
110:    '-----------------------------------------------------------

        'Verify that a unit of measure has been selected
200:    If Not IsNumeric(drUnitOfMeasure("FormulaCode")) Then
            sError = "Error during save: Please verify unit of measure has been entered"
        End If

300:    If Len(Trim(sError)) = 0 Then
            'Establish connection to the database and prepare 
            If Not EstablishConnection() Then
                sError = "Error during save: Connection could not be established"
            Else
310:            oCmd = New Command
                oCmd.ActiveConnection = oConn
                oCmd.CommandTimeout = iTimeout
                oCmd.CommandType = adCmdText

320:            If drUnitOfMeasure("ID") = 0 Then
                    oCmd.CommandText = "insert into UnitOfMeasure " & _
                        "(FormulaCode,Metric) values (" & _
                        drUnitOfMeasure("FormulaCode") & "," & _
                        drUnitOfMeasure("Metric") & ");"
330:            Else
                    oCmd.CommandText = "update UnitOfMeasure set " & _
                        "FormulaCode = " & drUnitOfMeasure("FormulaCode") & "," & _
                        " Metric = " & drUnitOfMeasure("Metric") & _
                        "  where ID = " & drUnitOfMeasure("ID") & ";"
                End If

                'The connection is established, now execute the command
340:            oCmd.Execute()

            End If
        End If

999:    UnitOfMeasureSave = sError

        Exit Function

PROC_ERR:
        UnitOfMeasureSave = "Error during save: Please retry."
        Exit Function
    End Function
#End Region

#Region " Tree Classes "

    ''' <summary>
    ''' Same contract as SpeciesRead: ordered by ClassID, an empty table when there are no rows,
    ''' Nothing when the connection fails.
    ''' </summary>
    Public Function TreeClassesRead() As DataTable
        'This function is used to read all codes available to the program.  They are
        'loaded into a data table where they can be edited and saved.
        Dim dtTable As DataTable
        Dim drNewRow As DataRow

        'Prepare the data table
        dtTable = New DataTable
        dtTable.Columns.Add("ClassID", Type.GetType("System.String"))
        dtTable.Columns.Add("Description", Type.GetType("System.String"))
        dtTable.Columns.Add("DeductionPercentage", Type.GetType("System.Decimal"))
        ' Timber decides whether a class appears in TreeClassesTimberList or
        ' TreeClassesNonTimberList.
        dtTable.Columns.Add("Timber", Type.GetType("System.Boolean"))

        'Initiate the connection
        If EstablishConnection() Then
            'Prepare and execute the recordset
            oRS = New Recordset
            oRS.CursorLocation = adUseClient
            oRS.CursorType = adOpenDynamic
            oRS.LockType = adLockOptimistic
            oRS = oConn.Execute("select * from TreeClasses order by ClassID;")
            If Not oRS.EOF Then
                oRS.MoveFirst()
                While Not oRS.EOF
                    drNewRow = dtTable.NewRow
                    drNewRow("ClassID") = oRS.Fields("ClassID").Value
                    drNewRow("Description") = oRS.Fields("Description").Value
                    drNewRow("DeductionPercentage") = oRS.Fields("DeductionPercentage").Value
                    drNewRow("Timber") = oRS.Fields("Timber").Value
                    dtTable.Rows.Add(drNewRow)
                    oRS.MoveNext()
                End While
            End If

            TreeClassesRead = dtTable
            oRS.Close()
        Else
            TreeClassesRead = Nothing
        End If
    End Function

    ''' <summary>
    ''' Returns an empty list when the connection fails.
    ''' </summary>
    Public Function TreeClassesList() As SortedList
        Dim sSQL As String
        Dim slList As SortedList = New SortedList

        If EstablishConnection() Then

            'Prepare the SQL statement
            sSQL = "select ClassID from TreeClasses order by 1;"

            'Execute the statement
            oRS = oConn.Execute(sSQL)

            If Not oRS.EOF Then oRS.MoveFirst()
            While Not oRS.EOF
                slList.Add(oRS.Fields("ClassID").Value, oRS.Fields("ClassID").Value)
                oRS.MoveNext()
            End While

            oRS.Close()
        End If

        TreeClassesList = slList
    End Function

    ''' <summary>
    ''' Rows whose Timber is null match neither this query nor the one in TreeClassesTimberList, so
    ''' they appear only in TreeClassesList.
    ''' </summary>
    Public Function TreeClassesNonTimberList() As SortedList
        Dim sSQL As String
        Dim slList As SortedList = New SortedList

        If EstablishConnection() Then
            oRS = New Recordset
            'Prepare the SQL statement
            sSQL = "select ClassID from TreeClasses where Timber = False order by 1;"

            'Execute the statement
            oRS = oConn.Execute(sSQL)

            If Not oRS.EOF Then oRS.MoveFirst()
            While Not oRS.EOF
                slList.Add(oRS.Fields("ClassID").Value, oRS.Fields("ClassID").Value)
                oRS.MoveNext()
            End While

            oRS.Close()
        End If

        TreeClassesNonTimberList = slList
    End Function

    Public Function TreeClassesTimberList() As SortedList
        'This function gets all the tree classes on the tally that are used for species,
        'for you don't get condition codes which are other measurements associated with the timber.
        Dim sSQL As String
        Dim slList As SortedList = New SortedList

        If EstablishConnection() Then
            oRS = New Recordset
            'Prepare the SQL statement
            sSQL = "select ClassID from TreeClasses where Timber = True order by 1;"

            'Execute the statement
            oRS = oConn.Execute(sSQL)

            If Not oRS.EOF Then oRS.MoveFirst()
            While Not oRS.EOF
                slList.Add(oRS.Fields("ClassID").Value, oRS.Fields("ClassID").Value)
                oRS.MoveNext()
            End While

            oRS.Close()
        End If

        TreeClassesTimberList = slList
    End Function

    ''' <summary>
    ''' Same rules as SpeciesSave, with no length limit on ClassID and DeductionPercentage required
    ''' between 0 and 100 inclusive; for example 12.5 passes and 100.01 fails.
    ''' </summary>
    Public Function TreeClassesSave(ByVal sOrigClassID As String, ByVal drTreeClasses As DataRow) As String
        'This function accepts a data row containing the information for a specific class ID
        'which is then written to the database.  It differentiates between new and altered
        'records by comparing the stored value to the current value.

        On Error GoTo PROC_ERR
        Dim sSQL As String
        Dim sError As String = ""

100:    '-----------------------------------------------------------
        'Verify parameter values
110:    '-----------------------------------------------------------

        'Primary key field -Null is not accepted
200:    If Len(Trim(drTreeClasses("ClassID"))) = 0 Then
            sError = "Error during save: Please verify class IDs have been entered"
            'If they do not enter a description
230:    ElseIf Len(Trim(drTreeClasses("Description"))) = 0 Then
            sError = "Error during save: Please verify descriptions are entered"
240:    ElseIf Not IsNumeric(drTreeClasses("DeductionPercentage")) Then
            sError = "Error during save: Please verify deduction percentages have been entered and are numeric"
250:    ElseIf CDec(drTreeClasses("DeductionPercentage")) < 0 Or CDec(drTreeClasses("DeductionPercentage")) > 100 Then
            ' CDec is reached only after IsNumeric has passed, so the conversion here is applied
            ' to a numeric value.
            sError = "Error during save: Please verify deduction percentages are between 0 and 100"
300:    ElseIf StrComp(sOrigClassID, drTreeClasses("ClassID"), CompareMethod.Text) <> 0 Then
            'Verify that the code hasn't been used before if this is not an update
310:        If Not EstablishConnection() Then
                sError = "Error during save: Connection could not be established"
                GoTo 999
320:        Else
                'Set the Recordset
                oRS = New Recordset
                oRS.CursorLocation = adUseClient
                oRS.CursorType = adOpenDynamic
                oRS.LockType = adLockOptimistic

                sSQL = "select * from TreeClasses where ClassID = '" & SqlText(drTreeClasses("ClassID")) & "';"

                oRS = oConn.Execute(sSQL)

                'Make sure the result is not empty
330:            If oRS.RecordCount > 0 Then
                    sError = "Error during save: Class ID has already been used"
                End If
            End If
        End If

400:    If Len(Trim(sError)) = 0 Then
            'Establish connection to the database and prepare 
            If Not EstablishConnection() Then
                sError = "Error during save: Connection could not be established"
                GoTo 999
            Else
410:            oCmd = New Command
                oCmd.ActiveConnection = oConn
                oCmd.CommandTimeout = iTimeout
                oCmd.CommandType = adCmdText

420:            If Len(Trim(sOrigClassID)) = 0 Then
                    oCmd.CommandText = "insert into TreeClasses " & _
                        "(ClassID,Description,DeductionPercentage,Timber) values (" & _
                        "'" & SqlText(drTreeClasses("ClassID")) & "'," & _
                        "'" & SqlText(drTreeClasses("Description")) & "'," & _
                        drTreeClasses("DeductionPercentage") & "," & _
                        drTreeClasses("Timber") & ");"
430:            Else
                    ' The original ID is trimmed before matching, unlike sOrigCode in SpeciesSave.
                    oCmd.CommandText = "update TreeClasses set " & _
                        "ClassID = '" & SqlText(drTreeClasses("ClassID")) & "'," & _
                        " Description = '" & SqlText(drTreeClasses("Description")) & "'," & _
                        " DeductionPercentage = " & drTreeClasses("DeductionPercentage") & "," & _
                        " Timber = " & drTreeClasses("Timber") & _
                        "  where ClassID = '" & SqlText(Trim(sOrigClassID)) & "';"
                End If

                'The connection is established, now execute the command
440:            oCmd.Execute()
            End If
        End If

500:    If Not oRS Is Nothing AndAlso oRS.State = ObjectStateEnum.adStateOpen Then
            oRS.Close()
        End If

999:    TreeClassesSave = sError

        Exit Function

PROC_ERR:
        TreeClassesSave = "Error during save: Please retry."
        Exit Function
    End Function

#End Region

    ''' <summary>
    ''' For example Bur Oak's becomes Bur Oak''s; appending "" turns Nothing into an empty string.
    ''' </summary>
    Private Function SqlText(ByVal oValue As Object) As String
        'Doubles single quotes so the value stays inside its SQL string literal
        SqlText = Replace(oValue & "", "'", "''")
    End Function

    Private Function SqlDate(ByVal oValue As Object) As String
        'The database reads a #...# date literal month first, whatever the machine's date format
        SqlDate = CDate(oValue).ToString("MM/dd/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
