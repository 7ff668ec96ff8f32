Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System
Imports System.Collections
Imports ADODB
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.InteropServices.Marshal


Partial Public Class MainIO
#Region "   Tree classes and prisms   "

#Region "   Delete   "

    ''' <summary>
    ''' Deletes the TreeClasses rows whose ClassID equals the trimmed argument and returns an empty
    ''' string on success. A failed connection returns its own message. Any other error, including
    ''' one raised by Execute, jumps to ErrorHandler and returns a fixed retry message, so the
    ''' caller can only tell these three outcomes apart.
    ''' </summary>
    Public Function TreeClassesDelete(ByVal sClassID As String) As String

        On Error GoTo ErrorHandler

100:
110:    TreeClassesDelete = ""

200:    If Not EstablishConnection() Then
            TreeClassesDelete = "Error during save: Connection could not be established"
            Exit Function
        End If

210:    oCmd = New ADODB.Command
        ' A new Command is built on every call and bound to the shared connection. It waits up to
        ' the class-wide iTimeout, 60 seconds, before timing out.
        With oCmd
            .ActiveConnection = oConn
            .CommandTimeout = iTimeout
            .CommandType = ADODB.CommandTypeEnum.adCmdText
220:        .CommandText = "delete from TreeClasses where ClassID = '" & SqlText(Trim(sClassID)) & "';"
230:        .Execute()
        End With

999:    Exit Function

' Err.Erl is not read here, so the numbered labels do not appear in the returned text.
ErrorHandler:
        TreeClassesDelete = "Error during save: Please retry."
    End Function


#End Region

#Region "   Read   "
    ''' <summary>
    ''' Loads every Prisms row into a two-column table, sorted by PrismFactor then PlotRadius. It
    ''' returns Nothing when no connection is made and an empty table when the query finds no rows.
    ''' Errors are not caught and go to the caller.
    ''' </summary>
    Public Function PrismsRead() As DataTable

        Dim drNewRow As DataRow
        PrismsRead = New DataTable
        ' Each value is stored under these column types as rows are filled, so a PrismFactor that
        ' cannot be held as Int32 raises an error when it is assigned.
        PrismsRead.Columns.Add("PrismFactor", Type.GetType("System.Int32"))
        PrismsRead.Columns.Add("PlotRadius", Type.GetType("System.Decimal"))

        If Not EstablishConnection() Then
            PrismsRead = Nothing
            Exit Function
        End If

        oRS = New ADODB.Recordset
        With oRS
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
        End With

        oRS = oConn.Execute("select * from Prisms order by PrismFactor,PlotRadius;")
        ' The EOF test guards MoveFirst, which raises an error on an empty recordset in ADO.
        If Not oRS.EOF Then
            oRS.MoveFirst()

            Do While Not oRS.EOF
                drNewRow = PrismsRead.NewRow
                drNewRow.Item("PrismFactor") = oRS.Fields("PrismFactor").Value
                drNewRow.Item("PlotRadius") = oRS.Fields("PlotRadius").Value
                PrismsRead.Rows.Add(drNewRow)
                oRS.MoveNext()
            Loop
        End If

        oRS.Close()

    End Function
    ''' <summary>
    ''' Builds a SortedList with PrismFactor as the key and PlotRadius as the value. Unlike
    ''' PrismsRead, a failed connection yields an empty list rather than Nothing. The order comes
    ''' from comparing the list's keys, not from the query's order by.
    ''' </summary>
    Public Function PrismsList() As SortedList

        PrismsList = New SortedList

        Dim strSQL As String

        If EstablishConnection() Then
            oRS = New ADODB.Recordset
            strSQL = "select * from Prisms order by PrismFactor, PlotRadius"
            oRS = oConn.Execute(strSQL)

            If Not oRS.EOF Then oRS.MoveFirst()
            Do While Not oRS.EOF
                ' SortedList.Add raises an ArgumentException for a key already present. Two Prisms
                ' rows with the same PrismFactor, for example 10 with radius 1.5 and 10 with
                ' radius 2, therefore end the loop with an error that goes to the caller.
                PrismsList.Add(oRS.Fields("PrismFactor").Value, oRS.Fields("PlotRadius").Value)
                oRS.MoveNext()
            Loop
            oRS.Close()
        End If
        Return PrismsList

    End Function

#End Region
#End Region

#Region "   Slope   "

    ''' <summary>
    ''' Collects the Slope values, using Slope as both the key and the value. Factor is selected by
    ''' the query but never kept. A failed connection returns an empty list.
    ''' </summary>
    Public Function SlopesList() As SortedList

        Dim strSQL As String
        SlopesList = New SortedList

        If EstablishConnection() Then
            strSQL = "select * from Slopes order by Slope, Factor;"
            oRS = oConn.Execute(strSQL)

            If Not oRS.EOF Then oRS.MoveFirst()
            Do While Not oRS.EOF
                ' A repeated Slope value makes Add raise an error, as it does in PrismsList.
                SlopesList.Add(oRS.Fields("Slope").Value, oRS.Fields("Slope").Value)
                oRS.MoveNext()
            Loop
            oRS.Close()
        End If
        Return SlopesList

    End Function
    ''' <summary>
    ''' Table form of the Slopes rows, with Factor kept. It returns Nothing on a failed connection
    ''' and an empty table when no rows exist.
    ''' </summary>
    Public Function SlopesRead() As DataTable

        Dim drNewRow As DataRow
        SlopesRead = New DataTable
        SlopesRead.Columns.Add("Slope", Type.GetType("System.Int32"))
        SlopesRead.Columns.Add("Factor", Type.GetType("System.Decimal"))

        If Not EstablishConnection() Then
            SlopesRead = Nothing
            Exit Function
        End If

        oRS = New ADODB.Recordset
        With oRS
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
        End With

        oRS = oConn.Execute("select * from Slopes order by Slope,Factor;")
        If Not oRS.EOF Then
            oRS.MoveFirst()

            Do While Not oRS.EOF
                drNewRow = SlopesRead.NewRow
                drNewRow.Item("Slope") = oRS.Fields("Slope").Value
                drNewRow.Item("Factor") = oRS.Fields("Factor").Value
                SlopesRead.Rows.Add(drNewRow)
                oRS.MoveNext()
            Loop
        End If

        oRS.Close()

    End Function

#End Region

#Region "   Land Owners   "

#Region "   Read   "
    ''' <summary>
    ''' Copies the ten listed LandOwners fields into a typed table. "order by 1" sorts on the first
    ''' column in the table's own column order. It returns Nothing without a connection, and errors
    ''' are not caught.
    ''' </summary>
    Public Function LandOwnersRead() As DataTable
        Dim drNewRow As DataRow
        LandOwnersRead = New DataTable
        LandOwnersRead.Columns.Add("Name", Type.GetType("System.String"))
        LandOwnersRead.Columns.Add("AddressLine1", Type.GetType("System.String"))
        LandOwnersRead.Columns.Add("AddressLine2", Type.GetType("System.String"))
        LandOwnersRead.Columns.Add("City", Type.GetType("System.String"))
        LandOwnersRead.Columns.Add("State", Type.GetType("System.String"))
        LandOwnersRead.Columns.Add("PostalCode", Type.GetType("System.String"))
        LandOwnersRead.Columns.Add("Phone", Type.GetType("System.String"))
        LandOwnersRead.Columns.Add("EMailAddress", Type.GetType("System.String"))
        LandOwnersRead.Columns.Add("Created", Type.GetType("System.DateTime"))
        LandOwnersRead.Columns.Add("LastUpdate", Type.GetType("System.DateTime"))

        If Not EstablishConnection() Then
            LandOwnersRead = Nothing
            Exit Function
        End If

        oRS = New ADODB.Recordset
        With oRS
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
        End With

        oRS = oConn.Execute("select * from LandOwners order by 1;")
        If Not oRS.EOF Then
            oRS.MoveFirst()

            Do While Not oRS.EOF
                drNewRow = LandOwnersRead.NewRow
                ' Fields are looked up by name, so a LandOwners table lacking any of these columns
                ' makes the whole call fail.
                drNewRow.Item("Name") = oRS.Fields("Name").Value
                drNewRow.Item("AddressLine1") = oRS.Fields("AddressLine1").Value
                drNewRow.Item("AddressLine2") = oRS.Fields("AddressLine2").Value
                drNewRow.Item("City") = oRS.Fields("City").Value
                drNewRow.Item("State") = oRS.Fields("State").Value
                drNewRow.Item("PostalCode") = oRS.Fields("PostalCode").Value
                drNewRow.Item("Phone") = oRS.Fields("Phone").Value
                drNewRow.Item("EMailAddress") = oRS.Fields("EMailAddress").Value
                drNewRow.Item("Created") = oRS.Fields("Created").Value
                drNewRow.Item("LastUpdate") = oRS.Fields("LastUpdate").Value
                LandOwnersRead.Rows.Add(drNewRow)
                oRS.MoveNext()
            Loop
        End If

        oRS.Close()

    End Function
    ''' <summary>
    ''' Uses the same columns and field mapping as LandOwnersRead, but keeps only the rows matching
    ''' a condition built by the caller.
    ''' </summary>
    Public Function LandOwnersSearch(ByVal sSearch As String) As DataTable
        Dim drNewRow As DataRow
        LandOwnersSearch = New DataTable
        LandOwnersSearch.Columns.Add("Name", Type.GetType("System.String"))
        LandOwnersSearch.Columns.Add("AddressLine1", Type.GetType("System.String"))
        LandOwnersSearch.Columns.Add("AddressLine2", Type.GetType("System.String"))
        LandOwnersSearch.Columns.Add("City", Type.GetType("System.String"))
        LandOwnersSearch.Columns.Add("State", Type.GetType("System.String"))
        LandOwnersSearch.Columns.Add("PostalCode", Type.GetType("System.String"))
        LandOwnersSearch.Columns.Add("Phone", Type.GetType("System.String"))
        LandOwnersSearch.Columns.Add("EMailAddress", Type.GetType("System.String"))
        LandOwnersSearch.Columns.Add("Created", Type.GetType("System.DateTime"))
        LandOwnersSearch.Columns.Add("LastUpdate", Type.GetType("System.DateTime"))

        If Not EstablishConnection() Then
            LandOwnersSearch = Nothing
            Exit Function
        End If

        oRS = New ADODB.Recordset
        With oRS
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
        End With

        ' sSearch must be a complete SQL condition and is placed verbatim between where and order
        ' by. For example, "State = 'MN'" becomes "select * from LandOwners where State = 'MN'
        ' order by 1;". An empty sSearch leaves "where order by 1", which the database cannot
        ' parse.
        sSearch = "select * from LandOwners where " & sSearch & " order by 1;"

        oRS = oConn.Execute(sSearch)
        If Not oRS.EOF Then
            oRS.MoveFirst()

            Do While Not oRS.EOF
                drNewRow = LandOwnersSearch.NewRow
                drNewRow.Item("Name") = oRS.Fields("Name").Value
                drNewRow.Item("AddressLine1") = oRS.Fields("AddressLine1").Value
                drNewRow.Item("AddressLine2") = oRS.Fields("AddressLine2").Value
                drNewRow.Item("City") = oRS.Fields("City").Value
                drNewRow.Item("State") = oRS.Fields("State").Value
                drNewRow.Item("PostalCode") = oRS.Fields("PostalCode").Value
                drNewRow.Item("Phone") = oRS.Fields("Phone").Value
                drNewRow.Item("EMailAddress") = oRS.Fields("EMailAddress").Value
                drNewRow.Item("Created") = oRS.Fields("Created").Value
                drNewRow.Item("LastUpdate") = oRS.Fields("LastUpdate").Value
                LandOwnersSearch.Rows.Add(drNewRow)
                oRS.MoveNext()
            Loop
        End If

        oRS.Close()

    End Function

#End Region
#Region "   Delete   "
    ''' <summary>
    ''' Deletes the land owner whose Created value matches, written into the SQL as a #-delimited
    ''' date, then removes the rows beneath it through LandOwnersSubDelete. Created serves as the
    ''' owner's key. The function returns an empty string even when that cascade stops early,
    ''' because LandOwnersSubDelete keeps its own errors.
    ''' </summary>
    Public Function LandOwnersDelete(ByVal dtCreated As Date) As String

        On Error GoTo ErrorHandler

100:
110:    LandOwnersDelete = ""

200:    If Not EstablishConnection() Then
            LandOwnersDelete = "Error during save: Connection could not be established"
            Exit Function
        End If

210:    oCmd = New ADODB.Command
        With oCmd
            .ActiveConnection = oConn
            .CommandTimeout = iTimeout
            .CommandType = ADODB.CommandTypeEnum.adCmdText
220:        .CommandText = "delete from LandOwners where Created = #" & SqlDate(dtCreated) & "#;"
230:        .Execute()
        End With

300:    LandOwnersSubDelete(dtCreated)

999:    Exit Function

ErrorHandler:
        LandOwnersDelete = "Error during save: Please retry."
    End Function

    ''' <summary>
    ''' Reads the owner's properties with PropertiesRead, then walks stands, plots and trees for
    ''' each one. Every child is deleted before its parent, and each child list is read before that
    ''' parent is deleted. PropertiesDelete and StandsDelete also run their own walks over the same
    ''' children.
    ''' </summary>
    Private Sub LandOwnersSubDelete(ByVal dtCreated As Date)

        On Error GoTo ErrorHandler
        ' In VB.NET all four names share the As DataRow type.
        Dim drProperty, drStand, drPlot, drTree As DataRow
        Dim dtProperties As New DataTable
        Dim dtStands As New DataTable
        Dim dtPlots As New DataTable
        Dim dtTrees As New DataTable


100:    dtProperties = PropertiesRead(dtCreated)
110:    For Each drProperty In dtProperties.Rows
200:        dtStands = StandsRead(drProperty.Item("Created"))
210:        For Each drStand In dtStands.Rows
300:            dtPlots = PlotsRead(drStand.Item("Created"))
310:            For Each drPlot In dtPlots.Rows
400:                dtTrees = TreesRead(drPlot.Item("Created"))
410:                For Each drTree In dtTrees.Rows
500:                    TreesDelete(drTree.Item("Created"))
                    Next
510:                PlotsDelete(drPlot.Item("Created"))
                Next
520:            StandsDelete(drStand.Item("Created"))
            Next
530:        PropertiesDelete(drProperty.Item("Created"))
        Next

' Reached both after the loops finish and on any error, such as a Nothing table from a failed
' read. Nothing is reported to the caller, and the strings returned by the delete calls above are
' discarded.
ErrorHandler:
999:
    End Sub
#End Region

#End Region

End Class
