' Saves, reads and deletes property and stand records over an ADO connection. Each method calls
' EstablishConnection before using the shared oConn. Save methods check a DataRow field by field,
' then build an insert or update on the shared oCmd, with AppendParameter binding each value in
' placeholder order. A row's Created timestamp is its key: a near-empty Created means insert with
' Created and LastUpdate set to Now, otherwise the row whose Created matches is updated. Deletes
' remove the parent row by Created and then walk down through stands, plots and trees using the
' read methods.
Imports ADODB
Partial Public Class MainIO
#Region "Variable Declarations"
    ''' <summary>
    ''' Seconds each command built here may run before ADO raises a timeout.
    ''' </summary>
    Public Const iTimeout As Int32 = 60
#End Region

    ''' <summary>
    ''' Binds one value as an unnamed input parameter on the current oCmd, so calls must come in the
    ''' same order as the ? placeholders in its CommandText. The ADO type comes from the .NET type
    ''' code: booleans, dates, small integers and wider numerics become adBoolean, adDate, adInteger
    ''' and adDouble, and anything else is sent as text.
    ''' </summary>
    Private Sub AppendParameter(ByVal oValue As Object)
        Dim oParam As ADODB.Parameter
        If oValue Is Nothing OrElse IsDBNull(oValue) Then
            ' Nothing and DBNull become a size-1 text parameter holding DBNull, so the column
            ' receives NULL whatever its type.
            oParam = oCmd.CreateParameter("", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 1, DBNull.Value)
        Else
            Select Case Type.GetTypeCode(oValue.GetType())
                Case TypeCode.Boolean
                    oParam = oCmd.CreateParameter("", DataTypeEnum.adBoolean, ParameterDirectionEnum.adParamInput, , CBool(oValue))
                Case TypeCode.DateTime
                    oParam = oCmd.CreateParameter("", DataTypeEnum.adDate, ParameterDirectionEnum.adParamInput, , CDate(oValue))
                Case TypeCode.Byte, TypeCode.Int16, TypeCode.Int32
                    oParam = oCmd.CreateParameter("", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, , CInt(oValue))
                ' Int64, Single and Decimal are converted through CDbl, so a Decimal acreage of
                ' 12.5 is sent as the double 12.5.
                Case TypeCode.Int64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                    oParam = oCmd.CreateParameter("", DataTypeEnum.adDouble, ParameterDirectionEnum.adParamInput, , CDbl(oValue))
                Case Else
                    ' Text length sets the parameter size, floored at 1 so an empty string still
                    ' gets a non-zero size: "Oak" gets size 3, "" gets size 1.
                    oParam = oCmd.CreateParameter("", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Len(CStr(oValue))), CStr(oValue))
            End Select
        End If
        ' Parameters pile up on oCmd, which is why each save method assigns a new Command before
        ' its first AppendParameter call.
        oCmd.Parameters.Append(oParam)
    End Sub

#Region "Properties Functions"
    ''' <summary>
    ''' Checks the row, then inserts or updates it, returning an empty string on success or the
    ''' first check, connection or internal error message.
    ''' </summary>
    Public Function PropertiesSave(ByVal drProperties As DataRow) As String
        On Error GoTo ErrorHandler
100:
110:
        Dim sErrMsg As String = ""
200:
        ' The checks are nested so only the first failing field is reported, in the order State,
        ' Section, Township, County, LandOwner, Range.
        If Len(Trim(drProperties("State"))) = 0 Then
            sErrMsg = "Error during save: Please verify State is entered"
        Else
210:
            If Len(Trim(drProperties("Section"))) = 0 Then
                sErrMsg = "Error during save: Please verify section is entered"
            Else
220:
                If Len(Trim(drProperties("Township"))) = 0 Then
                    sErrMsg = "Error during save: Please verify township is entered"
                Else
230:
                    If Len(Trim(drProperties("County"))) = 0 Then
                        sErrMsg = "Error during save: Please verify county is entered"
                    Else
240:
                        ' LandOwner is tested with IsDate rather than for text, so the selected
                        ' landowner must hold a date value.
                        If Not IsDate(drProperties("LandOwner")) Then
                            sErrMsg = "Error during save: Please verify landowner is selected"
                        Else
250:
                            If Len(Trim(drProperties("Range"))) = 0 Then
                                sErrMsg = "Error during save: Please verify range is entered"
                            End If
                        End If
                    End If
                End If
            End If
        End If
400:
        ' Nothing reaches the database unless every check above left sErrMsg empty.
        If Len(Trim(sErrMsg)) = 0 Then
            If EstablishConnection() = False Then
                sErrMsg = "Error during save: Connection could not be established"
            Else
410:
                ' A fresh Command replaces the shared oCmd so its Parameters collection starts
                ' empty.
                oCmd = New ADODB.Command
                oCmd.ActiveConnection = oConn
                oCmd.CommandTimeout = iTimeout
                oCmd.CommandType = CommandTypeEnum.adCmdText
420:
                ' A Created less than one day after 1/1/1900 marks a new row: a default Date of
                ' 1/1/0001 gives a large negative difference and 1/1/1900 itself gives 0, so both
                ' insert, and any later Created updates.
                If DateDiff(DateInterval.Day, #1/1/1900#, drProperties("Created")) < 1 Then
                    oCmd.CommandText = "insert into Properties (Description,Section,Township,County,LandOwner,Created,LastUpdate,Range,State,Timber) values (?,?,?,?,?,?,?,?,?,?);"
                    AppendParameter(CStr(drProperties("Description")))
                    AppendParameter(CStr(drProperties("Section")))
                    AppendParameter(CStr(drProperties("Township")))
                    AppendParameter(CStr(drProperties("County")))
                    AppendParameter(drProperties("LandOwner"))
                    ' Created is stamped here and becomes the key that later updates and deletes
                    ' match on.
                    AppendParameter(Now())
                    AppendParameter(Now())
                    AppendParameter(CStr(drProperties("Range")))
                    AppendParameter(CStr(drProperties("State")))
                    AppendParameter(drProperties("Timber"))
430:
                Else
                    ' Parameters below follow this statement's placeholder order, with Created
                    ' last for the where clause, so the stored Created is never changed.
                    oCmd.CommandText = "update Properties set Description = ?, Section = ?, Township = ?, County = ?, LandOwner = ?, Range = ?, State = ?, LastUpdate = ?, Timber = ? where Created = ?;"
                    AppendParameter(CStr(drProperties("Description")))
                    AppendParameter(CStr(drProperties("Section")))
                    AppendParameter(CStr(drProperties("Township")))
                    AppendParameter(CStr(drProperties("County")))
                    AppendParameter(drProperties("LandOwner"))
                    AppendParameter(CStr(drProperties("Range")))
                    AppendParameter(CStr(drProperties("State")))
                    AppendParameter(Now())
                    AppendParameter(drProperties("Timber"))
                    AppendParameter(drProperties("Created"))
                End If
440:
                oCmd.Execute()
            End If
        End If
999:
        Return sErrMsg
' Err.Erl gives the last numbered label passed before the failure, for example 440 when Execute
' fails, so the message shows which stage broke; the Return above keeps the success path from
' reaching this label.
ErrorHandler:
        Return "Internal Error (" & Err.Erl & "): " & Err.Description
    End Function
    ''' <summary>
    ''' Deletes the property whose Created equals dtCreated, then its stands, plots and trees,
    ''' returning an empty string, or a fixed retry message on any trapped error.
    ''' </summary>
    Public Function PropertiesDelete(ByVal dtCreated As Date) As String
        On Error GoTo ErrorHandler
100:
110:
        Dim sErrMsg As String = ""
200:
        If EstablishConnection() = False Then
            sErrMsg = "Error during save: Connection could not be established"
        Else
210:
            oCmd = New ADODB.Command
            oCmd.ActiveConnection = oConn
            oCmd.CommandTimeout = iTimeout
            oCmd.CommandType = CommandTypeEnum.adCmdText

220:
            ' The date goes in as a #-delimited literal built by SqlDate rather than as a
            ' parameter, so whether a row matches depends on the text SqlDate produces.
            oCmd.CommandText = "delete from Properties where Created = #" & SqlDate(dtCreated) & "#;"
230:
            oCmd.Execute()
300:
            ' This runs only after the delete succeeded; the stands are still found because
            ' StandsRead selects them by their own Property column.
            PropertiesSubDelete(dtCreated)
        End If
999:
        Return sErrMsg
ErrorHandler:
        Return "Error during save: Please retry."
    End Function
    ''' <summary>
    ''' Walks stands, then their plots, then each plot's trees, deleting from the bottom up so each
    ''' tree goes before its plot and each plot before its stand.
    ''' </summary>
    Private Sub PropertiesSubDelete(ByVal dtCreated As Date)
        On Error GoTo ErrorHandler
        Dim drStands, drPlots, drTrees As DataRow
        Dim dtStands, dtPlots, dtTrees As New DataTable
200:
        ' StandsRead returns Nothing when no connection can be made, which makes the loop below
        ' raise an error and ends the walk at ErrorHandler.
        dtStands = StandsRead(dtCreated)
210:
        For Each drStands In dtStands.Rows
300:
            dtPlots = PlotsRead(drStands("Created"))
310:
            For Each drPlots In dtPlots.Rows
400:
                dtTrees = TreesRead(drPlots("Created"))
410:
                For Each drTrees In dtTrees.Rows
500:
                    TreesDelete(drTrees("Created"))
                Next
510:
                PlotsDelete(drPlots("Created"))
            Next
520:
            ' StandsDelete also runs StandsSubDelete for this stand, repeating the plot and tree
            ' walk after the plots were already deleted above.
            StandsDelete(drStands("Created"))
        Next
' Any error jumps here and ends the sub, so records not yet reached remain, and PropertiesDelete
' still returns its empty message.
ErrorHandler:
999:
    End Sub
#End Region

#Region "Stands Functions"
    ''' <summary>
    ''' Returns the stands whose Property equals dtProperty, sorted descending by the table's third
    ''' column, in a DataTable with a fixed 13-column schema; the table is empty when none match and
    ''' Nothing when no connection can be made.
    ''' </summary>
    Public Function StandsRead(ByVal dtProperty As Date) As DataTable
        Dim drStands As DataRow
        Dim dtStands As New DataTable
        dtStands.Columns.Add("Name", Type.GetType("System.String"))
        dtStands.Columns.Add("Description", Type.GetType("System.String"))
        dtStands.Columns.Add("Acreage", Type.GetType("System.Decimal"))
        dtStands.Columns.Add("ReadingDate", Type.GetType("System.DateTime"))
        dtStands.Columns.Add("PrismFactor", Type.GetType("System.Int32"))
        dtStands.Columns.Add("Slope", Type.GetType("System.Int32"))
        dtStands.Columns.Add("GPS", Type.GetType("System.String"))
        dtStands.Columns.Add("Created", Type.GetType("System.DateTime"))
        dtStands.Columns.Add("LastUpdate", Type.GetType("System.DateTime"))
        dtStands.Columns.Add("Property", Type.GetType("System.DateTime"))
        dtStands.Columns.Add("StandingTree", Type.GetType("System.Boolean"))
        dtStands.Columns.Add("PracticeID", Type.GetType("System.Int32"))
        dtStands.Columns.Add("PracticeYear", Type.GetType("System.String"))

        If EstablishConnection() Then
            oRS = New ADODB.Recordset
            oRS.CursorLocation = CursorLocationEnum.adUseServer
            oRS.CursorType = CursorTypeEnum.adOpenDynamic
            oRS.LockType = LockTypeEnum.adLockOptimistic
            ' Execute returns its own Recordset, which replaces the one set up above; with no
            ' error trapping here, a failing query raises to the caller.
            oRS = oConn.Execute("select * from Stands where Property = #" & SqlDate(dtProperty) & "# order by 3 desc;")
            If Not oRS.EOF Then
                oRS.MoveFirst()
                Do While Not oRS.EOF
                    ' Fields are copied by name into the schema built above, so both sets of names
                    ' must stay in step.
                    drStands = dtStands.NewRow
                    drStands("Description") = oRS.Fields("Description").Value
                    drStands("Acreage") = oRS.Fields("Acreage").Value
                    drStands("ReadingDate") = oRS.Fields("ReadingDate").Value
                    drStands("PrismFactor") = oRS.Fields("PrismFactor").Value
                    drStands("Slope") = oRS.Fields("Slope").Value
                    drStands("GPS") = oRS.Fields("GPS").Value
                    drStands("Created") = oRS.Fields("Created").Value
                    drStands("LastUpdate") = oRS.Fields("LastUpdate").Value
                    drStands("Property") = oRS.Fields("Property").Value
                    drStands("StandingTree") = oRS.Fields("StandingTree").Value
                    drStands("Name") = oRS.Fields("Name").Value
                    drStands("PracticeID") = oRS.Fields("PracticeID").Value
                    drStands("PracticeYear") = oRS.Fields("PracticeYear").Value
                    dtStands.Rows.Add(drStands)
                    oRS.MoveNext()
                Loop
            End If
            StandsRead = dtStands
            oRS.Close()
        Else
            StandsRead = Nothing
        End If

    End Function
    ''' <summary>
    ''' Checks a stand row and then inserts or updates it in Stands, following the same flow as
    ''' PropertiesSave and returning an empty string or the first error message.
    ''' </summary>
    Public Function StandsSave(ByVal drStands As DataRow) As String
        On Error GoTo ErrorHandler
100:
110:
        Dim sErrMsg As String = ""
200:
        If Len(Trim(drStands("Name"))) = 0 Then
            sErrMsg = "Error during save: Please verify name is entered"
        Else
210:
            ' IsNumeric also accepts numeric strings, so Acreage, PrismFactor or Slope may arrive
            ' as text, and AppendParameter then binds them as text.
            If Not IsNumeric(drStands("Acreage")) Then
                sErrMsg = "Error during save: Please verify acreage is numeric"
            Else
220:
                If IsDate(drStands("ReadingDate")) = False Then
                    sErrMsg = "Error during save: Please verify reading date is entered correctly"
                Else
230:
                    If Not IsNumeric(drStands("PrismFactor")) Then
                        sErrMsg = "Error during save: Please verify prism factor is entered"
                    Else
240:
                        If Not IsNumeric(drStands("Slope")) Then
                            sErrMsg = "Error during save: Please verify slope is entered"
                        Else
250:
                            ' Property must hold the owning property's Created date, the value
                            ' StandsRead filters on.
                            If Not IsDate(drStands("Property")) Then
                                sErrMsg = "Error during save: Please verify property is selected"
                            Else
260:
                                If Not IsNumeric(drStands("PracticeID")) Then
                                    sErrMsg = "Error during save: Please verify practice is selected correctly"
                                Else
270:
                                    ' PracticeYear may be blank; otherwise it must be numeric and
                                    ' exactly four characters long, so "1998" passes while "98" or
                                    ' "19a8" fails.
                                    If Len(drStands("PracticeYear")) > 0 AndAlso (Not IsNumeric(drStands("PracticeYear")) Or Not Len(drStands("PracticeYear")) = 4) Then
                                        sErrMsg = "Error during save: Please verify practice year is valid"
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
400:
        If Len(Trim(sErrMsg)) = 0 Then
            If EstablishConnection() = False Then
                sErrMsg = "Error during save: Connection could not be established"
            Else
410:
                oCmd = New ADODB.Command
                oCmd.ActiveConnection = oConn
                oCmd.CommandTimeout = iTimeout
                oCmd.CommandType = CommandTypeEnum.adCmdText
420:
                ' Same Created rule as PropertiesSave: less than one day past 1/1/1900 inserts,
                ' anything later updates the matching row.
                If DateDiff(DateInterval.Day, #1/1/1900#, drStands("Created")) < 1 Then
                    oCmd.CommandText = "insert into Stands (Description,Acreage,ReadingDate,PrismFactor,Slope,GPS,Created,LastUpdate,Property,StandingTree,Name,PracticeID,PracticeYear) values (?,?,?,?,?,?,?,?,?,?,?,?,?);"
                    AppendParameter(CStr(drStands("Description")))
                    AppendParameter(drStands("Acreage"))
                    AppendParameter(drStands("ReadingDate"))
                    AppendParameter(drStands("PrismFactor"))
                    AppendParameter(drStands("Slope"))
                    AppendParameter(CStr(drStands("GPS")))
                    AppendParameter(Now())
                    AppendParameter(Now())
                    AppendParameter(drStands("Property"))
                    AppendParameter(drStands("StandingTree"))
                    AppendParameter(CStr(drStands("Name")))
                    AppendParameter(drStands("PracticeID"))
                    ' Convert.ToString turns DBNull into an empty string, so a missing
                    ' PracticeYear is stored as empty text rather than NULL.
                    AppendParameter(Convert.ToString(drStands("PracticeYear")))
430:
                Else
                    oCmd.CommandText = "update Stands set Description = ?, Acreage = ?, ReadingDate = ?, PrismFactor = ?, Slope = ?, GPS = ?, LastUpdate = ?, Property = ?, StandingTree = ?, Name = ?, PracticeID = ?, PracticeYear = ? where Created = ?;"
                    AppendParameter(CStr(drStands("Description")))
                    AppendParameter(drStands("Acreage"))
                    AppendParameter(drStands("ReadingDate"))
                    AppendParameter(drStands("PrismFactor"))
                    AppendParameter(drStands("Slope"))
                    AppendParameter(CStr(drStands("GPS")))
                    AppendParameter(Now())
                    AppendParameter(drStands("Property"))
                    AppendParameter(drStands("StandingTree"))
                    AppendParameter(CStr(drStands("Name")))
                    AppendParameter(drStands("PracticeID"))
                    AppendParameter(Convert.ToString(drStands("PracticeYear")))
                    AppendParameter(drStands("Created"))
                End If
440:
                oCmd.Execute()
            End If
        End If
999:
        Return sErrMsg
ErrorHandler:
        Return "Internal Error (" & Err.Erl & "): " & Err.Description
    End Function
    ''' <summary>
    ''' Deletes one stand by Created, then its plots and trees through StandsSubDelete, returning an
    ''' empty string, or a fixed retry message on any trapped error.
    ''' </summary>
    Public Function StandsDelete(ByVal dtCreated As Date) As String
        On Error GoTo ErrorHandler
100:
110:
        Dim sErrMsg As String = ""
200:
        If EstablishConnection() = False Then
            sErrMsg = "Error during save: Connection could not be established"
        Else
210:
            oCmd = New ADODB.Command
            oCmd.ActiveConnection = oConn
            oCmd.CommandTimeout = iTimeout
            oCmd.CommandType = CommandTypeEnum.adCmdText

220:
            ' As with properties, the key is matched through the literal text SqlDate builds.
            oCmd.CommandText = "delete from Stands where Created = #" & SqlDate(dtCreated) & "#;"
230:
            oCmd.Execute()
300:
            StandsSubDelete(dtCreated)
        End If
999:
        Return sErrMsg
ErrorHandler:
        Return "Error during save: Please retry."
    End Function
    ''' <summary>
    ''' For each plot of the stand, deletes its trees and then the plot; an error ends the walk at
    ''' ErrorHandler, leaving the remaining records in place.
    ''' </summary>
    Private Sub StandsSubDelete(ByVal dtCreated As Date)
        On Error GoTo ErrorHandler
        Dim drPlots, drTrees As DataRow
        Dim dtPlots, dtTrees As New DataTable
300:
        dtPlots = PlotsRead(dtCreated)
310:
        For Each drPlots In dtPlots.Rows
400:
            dtTrees = TreesRead(drPlots("Created"))
410:
            For Each drTrees In dtTrees.Rows
500:
                TreesDelete(drTrees("Created"))
            Next
510:
            PlotsDelete(drPlots("Created"))
        Next
ErrorHandler:
999:
    End Sub
#End Region

End Class
