Imports System.IO

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Imports System.Management

Partial Public Class MainIO

    'Database information

    Private Const sXML As String = "ForeSTats.xml"

#Region " Reporting "

    Private Const sRptExt As String = ".rpt"                                            'Crystal Reports report file extension

    Public Function ReportSelect(ByVal sRptDesc As String) As ReportDocument
        Dim rptReturn As New ReportDocument                                             'Our return report object

        Dim sAppPath As String                                                          'Generic path variable
        Dim i As Integer                                                                'Generic counter variable

        Dim slReports As SortedList                                                     'Reports UI display list
        Dim bMatch As Boolean                                                           'Text match flag

        Dim sReportPath As String

        'Determine the application path
        sAppPath = Application.ExecutablePath
        i = InStrRev(sAppPath, "\")
        If i = 0 Then i = InStrRev(sAppPath, "/")
        If i = 0 Then
            sAppPath = ""
        Else
            sAppPath = Mid(sAppPath, 1, i)
        End If
        sReportPath = sAppPath

        'Get the report list so we can determine report file name from report description
        slReports = New SortedList
        slReports = ReportList()

        'Find the report to load... we'll search on it's description and check the list to see 
        '  if it exists in the display list; if it appears in the list, we'll get the file name;
        '  if it doesn't appear in the list we'll assume, for now, that the search value is in
        '  fact a report file name
        bMatch = False
        For i = 0 To slReports.Count - 1
            If StrComp(CStr(slReports.GetKey(i)), sRptDesc, CompareMethod.Text) = 0 Then
                sAppPath = sAppPath & CStr(slReports.GetByIndex(i))
                bMatch = True
                Exit For
            End If
        Next

        If Not bMatch Then sAppPath = sAppPath & sRptDesc

        sAppPath = sAppPath & sRptExt

        'Make sure that the report exists before running code against it
        If File.Exists(sAppPath) Then

            'Get the Database Path
            sReportPath = sReportPath & sDatabase

            'Open the requested report
            rptReturn.Load(sAppPath, OpenReportMethod.OpenReportByDefault)

            Dim table As CrystalDecisions.CrystalReports.Engine.Table
            Dim tableLogonInfo As TableLogOnInfo
            Dim myConnectionInfo As ConnectionInfo
            For Each table In rptReturn.Database.Tables
                'get the table log on information
                tableLogonInfo = table.LogOnInfo
                'obtain the connection information from the logoninfo
                myConnectionInfo = tableLogonInfo.ConnectionInfo
                ' Modify the connection info to point to the application's database.
                myConnectionInfo.DatabaseName = sReportPath
                myConnectionInfo.ServerName = sReportPath
                myConnectionInfo.UserID = ""
                myConnectionInfo.Password = sPassword
                myConnectionInfo = Nothing
                'apply new table log on information to our current table
                table.ApplyLogOnInfo(tableLogonInfo)
            Next

        End If

        'Return the formatted report object
        Return rptReturn

    End Function

    Public Function ReportList() As SortedList
        Dim i As Integer                                                                'Generic counter variable

        Dim sAppPath As String                                                          'Generic path variable

        Dim slReports As SortedList                                                     'Reports UI display list
        Dim sRptNames As String()                                                       'List of available reports file names
        Dim sRptDesc As String()                                                        'List of report names to present on UI
        Dim sRptFile As String                                                          'Report file path storage
        Dim sRptFiles As String()                                                       'Report files found in the application folder
        Dim sRptName As String                                                          'Report file name without path and extension

        Dim bMatch As Boolean                                                           'Match flag
        Dim j As Integer                                                                'Generic counter variable



        'Set the reports-to-file relation
        sRptDesc = New String() {"Board Feet By Species", "Board Feet by Species within Class", _
                                 "Board Feet by 2-inch Diameter Class", "Board Feet by 2-inch Diameter by Species with Class", _
                                 "BasalArea by Species", "BasalArea by Species with Class", _
                                 "Data Dump", "Comprehensive", _
                                 "Search by Location"}

        sRptNames = New String() {"DBH_VOLUME_ALL", "DBH_VOLUME", _
                                  "Volume_2Inch_All", "Volume_2Inch", _
                                  "DBH_BAF_ALL", "DBH_BAF", _
                                  "Input", "Comprehensive", _
                                  "SearchByLocation"}


        'Set our beginning report values
        slReports = New SortedList

        'Determine the application path
        sAppPath = Application.ExecutablePath
        i = InStrRev(sAppPath, "\")
        If i = 0 Then i = InStrRev(sAppPath, "/")
        If i = 0 Then
            sAppPath = ""
        Else
            sAppPath = Mid(sAppPath, 1, i)
        End If

        'Loop through the possible report names
        For i = LBound(sRptNames) To UBound(sRptNames)
            sRptFile = sAppPath & sRptNames(i) & sRptExt

            'Does this file even exist?
            If File.Exists(sRptFile) Then
                'Yes; add it to our collection list
                If i >= LBound(sRptDesc) And i <= UBound(sRptDesc) Then
                    slReports.Add(sRptDesc(i), sRptNames(i))
                Else
                    slReports.Add(sRptNames(i), sRptNames(i))
                End If
            End If
        Next

        'Now, do a directory loop to find all remaining reports
        sRptFiles = Directory.GetFiles(sAppPath, "*" & sRptExt)

        'We found at least one potential match; check to see if we have it stored already; if not,
        '  add it.
        For i = LBound(sRptFiles) To UBound(sRptFiles)
            '  strip out extension and path information
            sRptName = sRptFiles(i)
            j = Len(sRptName) - Len(sRptExt) + 1
            sRptName = Mid(sRptName, 1, j - 1)

            j = InStrRev(sRptName, "/")
            If j = 0 Then j = InStrRev(sRptName, "\")
            If j > 0 Then sRptName = Mid(sRptName, j + 1)

            'Make sure we aren't going to add something that's already in the collection
            If j > 0 Then
                bMatch = False
                For j = LBound(sRptNames) To UBound(sRptNames)
                    If StrComp(sRptNames(j), sRptName, CompareMethod.Text) = 0 Then
                        bMatch = True
                        Exit For
                    End If
                Next

                'Now, collect any files that aren't in our master list
                If Not bMatch And Len(Trim(sRptName)) > 0 Then slReports.Add(sRptName, sRptName)
            End If
        Next


        'Return our values
        Return slReports

    End Function

#End Region

    Public Function Exporting(ByVal sLocation As String) As Boolean
        Dim rowLandOwner As DataRow
        Dim rowProperty As DataRow
        Dim rowStand As DataRow
        Dim rowPlot As DataRow
        Dim rowTree As DataRow

        Dim expLandOwner As Exporting.LandOwnersRow
        Dim expProperty As Exporting.PropertiesRow
        Dim expStand As Exporting.StandsRow
        Dim expPlot As Exporting.PlotsRow
        Dim expTree As Exporting.TreesRow
        Dim sPractice As String

        On Error GoTo DamnErrorHandler

        'Construct the full path for the XML file
100:        sLocation = Trim(sLocation)
        If StrComp(Right(sLocation, 1), "\") <> 0 And StrComp(Right(sLocation, 1), "/") <> 0 Then sLocation = sLocation & "\"
        sLocation = sLocation & sXML

        'Remove any file with this name
        If File.Exists(sLocation) Then File.Delete(sLocation)

        'Declare our output data set
110:
        Dim exp As New Exporting

        'Declare manipulation data tables
120:
        Dim dtLandOwners, dtProperties, dtStands, dtPlots, dtTrees As New DataTable

        'Get the top-level data
200:        dtLandOwners = LandOwnersRead()

        For Each rowLandOwner In dtLandOwners.Rows
            expLandOwner = exp.LandOwners.AddLandOwnersRow( _
                    CType(rowLandOwner.Item("Name"), String), _
                    CType(rowLandOwner.Item("AddressLine1"), String), _
                    CType(rowLandOwner.Item("AddressLine2"), String), _
                    CType(rowLandOwner.Item("City"), String), _
                    CType(rowLandOwner.Item("State"), String), _
                    CType(rowLandOwner.Item("PostalCode"), String), _
                    CType(rowLandOwner.Item("Phone"), String), _
                    CType(rowLandOwner.Item("EmailAddress"), String), _
                    CType(rowLandOwner.Item("Created"), Date), _
                    CType(rowLandOwner.Item("LastUpdate"), Date))

            'Get all the property info for this land owner
310:            dtProperties = PropertiesRead(CType(rowLandOwner.Item("Created"), Date))
            For Each rowProperty In dtProperties.Rows
                'Save the data to the XML file
                expProperty = exp.Properties.AddPropertiesRow( _
                    CType(rowProperty.Item("Description"), String), _
                    CType(rowProperty.Item("Section"), String), _
                    CType(rowProperty.Item("Township"), String), _
                    CType(rowProperty.Item("County"), String), _
                    CType(rowProperty.Item("LandOwner"), Date), _
                    CType(rowProperty.Item("Created"), Date), _
                    CType(rowProperty.Item("LastUpdate"), Date), _
                    CType(rowProperty.Item("Range"), String), _
                    CType(rowProperty.Item("State"), String), _
                    CType(rowProperty.Item("Timber"), Boolean), _
                    expLandOwner)

                'Get all stand info for this property
320:                dtStands = StandsRead(CType(rowProperty.Item("Created"), Date))
                For Each rowStand In dtStands.Rows
                    'Save the stand data
                    sPractice = PracticesReadByPracticeID(CType(rowStand.Item("PracticeID"), Integer))
                    expStand = exp.Stands.AddStandsRow( _
                        CType(rowStand.Item("Description"), String), _
                        CType(rowStand.Item("Acreage"), Long), _
                        CType(rowStand.Item("ReadingDate"), Date), _
                        CType(rowStand.Item("PrismFactor"), Long), _
                        CType(rowStand.Item("Slope"), Long), _
                        CType(rowStand.Item("GPS"), String), _
                        CType(rowStand.Item("Created"), Date), _
                        CType(rowStand.Item("LastUpdate"), Date), _
                        CType(rowStand.Item("Property"), Date), _
                        CType(rowStand.Item("StandingTree"), Boolean), _
                        CType(rowStand.Item("Name"), String), _
                        sPractice, _
                        CType(rowStand.Item("PracticeYear"), String), _
                        expProperty)

                    'Get the plot info for this stand
330:                    dtPlots = PlotsRead(CType(rowStand.Item("Created"), Date))
                    For Each rowPlot In dtPlots.Rows
                        'Save the plot info
                        expPlot = exp.Plots.AddPlotsRow( _
                            CType(rowPlot.Item("Notes"), String), _
                            CType(rowPlot.Item("Stand"), Date), _
                            CType(rowPlot.Item("Created"), Date), _
                            CType(rowPlot.Item("LastUpdate"), Date), _
                            expStand)

                        'Get the tree info for this plot
340:                        dtTrees = TreesRead(CType(rowPlot.Item("Created"), Date))
                        For Each rowTree In dtTrees.Rows
                            'Save the tree info
                            expTree = exp.Trees.AddTreesRow( _
                                CType(rowTree.Item("SpeciesCode"), String), _
                                CType(rowTree.Item("ClassID"), String), _
                                CType(rowTree.Item("DBH"), Long), _
                                CType(rowTree.Item("Length"), Decimal), _
                                CType(rowTree.Item("TenYear"), String), _
                                CType(rowTree.Item("Quantity"), Long), _
                                CType(rowTree.Item("TaperFactor"), Long), _
                                CType(rowTree.Item("Plot"), Date), _
                                CType(rowTree.Item("Created"), Date), _
                                CType(rowTree.Item("LastUpdate"), Date), _
                                CType(rowTree.Item("TreeID"), Long), _
                                expPlot)
350:
                        Next
360:
                    Next
370:
                Next
380:
            Next
390:
        Next

        'Write out the results
900:        exp.WriteXml(sLocation)

999:        Return True

DamnErrorHandler:
        MsgBox("Error (" & Err.Erl & "): " & Err.Description)
        Return False

    End Function

    Public Function Synchronize(ByVal sLocation As String) As SortedList

        On Error GoTo DamnErrorHandler

100:
        Dim sExtension As String                                                        'File extension of the location

        Dim slResults As New SortedList                                                 'Results list

        'Initialize our counters
        Dim iLandOwner As Integer = 0
        Dim iProperty As Integer = 0
        Dim iStand As Integer = 0
        Dim iPlot As Integer = 0
        Dim iTree As Integer = 0

        'Get our remote path in order
110:        sExtension = Right(Trim(sLocation), 4)
        If StrComp(sExtension, ".mdb", CompareMethod.Text) <> 0 Then Exit Function

        'Establish the local connection
120:        If Not EstablishConnection() Then Exit Function

        'Establish our connection
        If Not EstablishRemoteConnection(sLocation) Then Exit Function

        'Ensure both databases are the same version
130:        If Not SyncCheckVersion() Then CloseRemoteConnection() : Exit Function

        'Sync the owners
200:        slResults.Add("LandOwner", SyncLandOwner())

        'Sync the properties
210:        slResults.Add("Property", SyncProperty())

        'Sync the stands
220:        slResults.Add("Stand", SyncStand())

        'Sync the plots
230:        slResults.Add("Plot", SyncPlot())

        'Sync the trees
240:        slResults.Add("Tree", SyncTree())

        'Close our connection
300:        CloseConnection()
        CloseRemoteConnection()

999:        Return slResults

DamnErrorHandler:
        Return New SortedList

    End Function

#Region " License and current selection "

    Public Function LicenseRead() As DataTable
        Dim dtReturn As New DataTable
        Dim drReturn As DataRow

        'Add our headers
        dtReturn.Columns.Add("ID", System.Type.GetType("System.Int32"))
        dtReturn.Columns.Add("Keycode", System.Type.GetType("System.String"))
        dtReturn.Columns.Add("Resolution", System.Type.GetType("System.String"))
        dtReturn.Columns.Add("Location", System.Type.GetType("System.String"))

        If EstablishConnection() Then
            oRS = New ADODB.Recordset
            oRS.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            oRS.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            oRS.LockType = ADODB.LockTypeEnum.adLockOptimistic

            'Execute our query
            oRS = oConn.Execute("select * from License order by 1;")

            'Any records?
            If oRS.EOF Then
                drReturn = dtReturn.NewRow
                drReturn.Item("ID") = 0
                drReturn.Item("Keycode") = ""
                drReturn.Item("Resolution") = "800,600"
                drReturn.Item("Location") = "0,0"

                dtReturn.Rows.Add(drReturn)
            Else
                oRS.MoveFirst()

                While Not oRS.EOF
                    'Create a new row
                    drReturn = dtReturn.NewRow

                    'Get the values
                    drReturn.Item("ID") = oRS.Fields("ID").Value
                    drReturn.Item("Keycode") = oRS.Fields("Keycode").Value
                    drReturn.Item("Resolution") = oRS.Fields("Resolution").Value
                    drReturn.Item("Location") = oRS.Fields("Location").Value

                    'Add it to the collection
                    dtReturn.Rows.Add(drReturn)

                    'Move on
                    oRS.MoveNext()
                End While
            End If
            'Lets make a return
            LicenseRead = dtReturn

            'Close our recordset
            oRS.Close()
        Else
            'No database connection
            LicenseRead = Nothing
        End If
    End Function

    Public Function LicenseSave(ByVal drLicense As DataRow) As String
        Dim sReturn As String                                                           'Returned message

        On Error GoTo DamnErrorHandler

        'Initialize the return string
100:
110:        sReturn = ""

        'Perform data constraint checks
220:        If Len(Trim(CStr(drLicense.Item("Resolution")))) = 0 Then drLicense.Item("Resolution") = "800,600"
230:        If Len(Trim(CStr(drLicense.Item("Location")))) = 0 Then drLicense.Item("Location") = "0,0"

        'Are we good?
400:        If Len(Trim(sReturn)) > 0 Then Return sReturn

        'Dump the data
        If Not EstablishConnection() Then

            sReturn = "Error during save: Connection could not be established"
        Else

            'Setup our command
410:            oCmd = New ADODB.Command
            oCmd.ActiveConnection = oConn
            oCmd.CommandTimeout = iTimeout
            oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText

420:            If drLicense.Item("ID") = 0 Then
                oCmd.CommandText = "insert into License (Keycode,Resolution,Location) values (?,?,?);"
                oCmd.Parameters.Append(oCmd.CreateParameter("Keycode", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, CStr(drLicense.Item("Keycode"))))
                oCmd.Parameters.Append(oCmd.CreateParameter("Resolution", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, CStr(drLicense.Item("Resolution"))))
                oCmd.Parameters.Append(oCmd.CreateParameter("Location", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, CStr(drLicense.Item("Location"))))
430:
            Else
                oCmd.CommandText = "update License set Keycode = ?, Resolution = ?, Location = ? where ID = ?;"
                oCmd.Parameters.Append(oCmd.CreateParameter("Keycode", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, CStr(drLicense.Item("Keycode"))))
                oCmd.Parameters.Append(oCmd.CreateParameter("Resolution", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, CStr(drLicense.Item("Resolution"))))
                oCmd.Parameters.Append(oCmd.CreateParameter("Location", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, CStr(drLicense.Item("Location"))))
                oCmd.Parameters.Append(oCmd.CreateParameter("ID", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, CInt(drLicense.Item("ID"))))
            End If

440:            oCmd.Execute()
        End If

        'Set our return value
999:        LicenseSave = sReturn

        Exit Function

DamnErrorHandler:
        Return "Internal Error (" & Err.Erl & "): " & Err.Description

    End Function

    Public Function LicenseInfo() As SortedList
        Dim slReturn As New SortedList
        Dim dtTemp As DataTable
        Dim sSerial As String
        Dim sKeycode As String
        Dim lHashed As Long

        Dim dtInstall As System.DateTime

        dtInstall = EULAAccepted()

        slReturn.Add("InstallDate", dtInstall.ToShortDateString)

        'Get the machine serial number
        Dim oSearcher As New System.Management.ManagementObjectSearcher("select * from Win32_OperatingSystem")
        Dim oCollection As System.Management.ManagementObjectCollection = oSearcher.Get()
        Dim oResult As System.Management.ManagementObject

        sSerial = ""
        For Each oResult In oCollection
            sSerial = CStr(oResult("SerialNumber"))

            sSerial = Trim(sSerial)
            If Len(sSerial) > 0 Then Exit For
        Next
        sSerial = Replace(sSerial, "-", "")
        slReturn.Add("SerialNumber", sSerial)
        oSearcher.Dispose()
        oSearcher = Nothing
        oResult.Dispose()
        oResult = Nothing

        'Get the keycode
        dtTemp = New DataTable
        dtTemp = LicenseRead()
        sKeycode = CStr(dtTemp.Rows(0).Item("KeyCode"))
        sKeycode = Trim(sKeycode)
        slReturn.Add("Keycode", sKeycode)

        'Go ahead and add the other keycode values
        slReturn.Add("Resolution", dtTemp.Rows(0).Item("Resolution"))
        slReturn.Add("Location", dtTemp.Rows(0).Item("Location"))

        'Determine if the keycode is valid
        lHashed = HashPin(sSerial)
        If StrComp(sKeycode, Trim(Str(lHashed)), CompareMethod.Text) = 0 _
            Or StrComp(sKeycode, "<master-keycode>", CompareMethod.Text) = 0 Then
            slReturn.Add("ValidKey", True)
        Else
            slReturn.Add("ValidKey", False)
        End If

        'Return our compiled sorted list
        LicenseInfo = slReturn

    End Function

    Private Function HashPin(ByVal sSerial As String) As Long
        Dim i As Integer
        Dim iSerialLen As Integer
        Dim iMultiplier As Long
        Dim iHashed As Long
        Dim sChr As String

        HashPin = 0
        iHashed = 0

        'Find out how many characters we have to deal with
        sSerial = Trim(sSerial)
        iSerialLen = Len(sSerial)
        If iSerialLen = 0 Then Exit Function

        'We'll use the last 4 characters for our hash
        sSerial = Mid(sSerial, iSerialLen - 3, 4)

        'Loop through the serial number
        For i = 1 To Len(sSerial) Step 2
            iSerialLen = Len(sSerial) - i
            sChr = Trim(Mid(sSerial, i, 1))
            iMultiplier = 31 ^ iSerialLen
            iMultiplier = (Asc(sChr) + 3) * iMultiplier
            iHashed = iHashed + iMultiplier
        Next i

        Return iHashed

    End Function

    Public Function CurrentSelectionDelete() As String

        On Error GoTo DamnErrorHandler


        'Drop our current table
100:        oCmd = New ADODB.Command
        oCmd.ActiveConnection = oConn
        oCmd.CommandTimeout = iTimeout
        oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText

110:        oCmd.CommandText = "delete from CurrentSelection;"

120:        oCmd.Execute()

999:        Return ""


DamnErrorHandler:
        Return "Internal Error (" & Err.Erl & "): " & Err.Description

    End Function

    Public Function CurrentSelectionSave(ByVal dtLandOwner As Date, ByVal dtProperty As Date, ByVal dtStand As Date, ByVal dtPlot As Date, ByVal dtTree As Date) As String

        On Error GoTo DamnErrorHandler

        Dim sReturn As String

100:        sReturn = ""

        'Remove any old values
110:        sReturn = CurrentSelectionDelete()

        'Are we good?
200:        If Len(Trim(sReturn)) > 0 Then Return sReturn

        'Dump the data
        If Not EstablishConnection() Then

            sReturn = "Error during save: Connection could not be established"
        Else

            'Setup our command
300:            oCmd = New ADODB.Command
            oCmd.ActiveConnection = oConn
            oCmd.CommandTimeout = iTimeout
            oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText

310:            oCmd.CommandText = "insert into CurrentSelection (LandOwner, Property, Stand, Plot, Tree) values (?, ?, ?, ?, ?);"
            oCmd.Parameters.Append(oCmd.CreateParameter("LandOwner", ADODB.DataTypeEnum.adDate, ADODB.ParameterDirectionEnum.adParamInput, 0, dtLandOwner))
            oCmd.Parameters.Append(oCmd.CreateParameter("Property", ADODB.DataTypeEnum.adDate, ADODB.ParameterDirectionEnum.adParamInput, 0, dtProperty))
            oCmd.Parameters.Append(oCmd.CreateParameter("Stand", ADODB.DataTypeEnum.adDate, ADODB.ParameterDirectionEnum.adParamInput, 0, dtStand))
            oCmd.Parameters.Append(oCmd.CreateParameter("Plot", ADODB.DataTypeEnum.adDate, ADODB.ParameterDirectionEnum.adParamInput, 0, dtPlot))
            oCmd.Parameters.Append(oCmd.CreateParameter("Tree", ADODB.DataTypeEnum.adDate, ADODB.ParameterDirectionEnum.adParamInput, 0, dtTree))
320:            oCmd.Execute()

        End If

        'Set our return value
999:        CurrentSelectionSave = sReturn

        Exit Function

DamnErrorHandler:
        Return "Internal Error (" & Err.Erl & "): " & Err.Description

    End Function

#End Region

End Class
