Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports Infragistics.Win

Partial Public Class MainIO

#Region " Plots Methods "

    ''' <summary>
    ''' Return Plots for this Stand
    ''' </summary>
    Public Function PlotsRead(ByVal dtStand As Date) As DataTable

        Dim drRow As DataRow
        Dim dt As New DataTable

        dt.Columns.Add("Notes", Type.GetType("System.String"))
        dt.Columns.Add("Stand", Type.GetType("System.DateTime"))
        dt.Columns.Add("Created", Type.GetType("System.DateTime"))
        dt.Columns.Add("LastUpdate", Type.GetType("System.DateTime"))

        ' When EstablishConnection fails, the method returns Nothing instead of an empty table, so
        ' callers that read Rows directly depend on the connection succeeding.
        If EstablishConnection() = True Then

            oRS = New ADODB.Recordset
            oRS.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            oRS.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            oRS.LockType = ADODB.LockTypeEnum.adLockOptimistic
            ' order by 3 sorts on the third column of select * in the database table's own column
            ' order.
            oRS = oConn.Execute("select * from Plots where Stand = #" & SqlDate(dtStand) & "# order by 3;")

            If oRS.EOF = False Then

                oRS.MoveFirst()
                Do While Not oRS.EOF

                    drRow = dt.NewRow
                    drRow("Notes") = oRS.Fields("Notes").Value
                    drRow("Stand") = oRS.Fields("Stand").Value
                    drRow("Created") = oRS.Fields("Created").Value
                    drRow("LastUpdate") = oRS.Fields("LastUpdate").Value
                    dt.Rows.Add(drRow)
                    oRS.MoveNext()

                Loop

            End If

            ' The result is assigned to the function name before Close, and that value is what the
            ' method returns when it ends.
            PlotsRead = dt
            oRS.Close()

        Else

            Return Nothing

        End If

    End Function

    ''' <summary>
    ''' Save a Plots record
    ''' </summary>
    Public Function PlotsSave(ByVal drPlots As DataRow) As String

        ' Errors jump to ErrorHandler, and Err.Erl reports the last numbered label passed, e.g.
        ' 440 when the insert or update fails.
        On Error GoTo ErrorHandler
100:

110:        PlotsSave = ""                      ' Init

200:        If Len(Trim(drPlots.Item("Notes"))) = 0 Then
                ' Notes must hold more than spaces.
                Return "Error during save: Please verify description is entered"
            End If

210:        If IsDate(drPlots("Stand")) = False Then
                ' IsDate is False for DBNull and for text that is not a date, so a plot without a
                ' stand is refused.
                Return "Error during save: Please verify stand is selected"
            End If

300:        drPlots("Notes") = Replace(drPlots.Item("Notes"), "'", "''")        ' To handle apostrophes

400:        If Len(Trim(PlotsSave)) = 0 Then

                ' The apostrophe doubling above is written into the caller's row, so its Notes
                ' keep the doubled quotes after this call.
                If Not EstablishConnection() Then
                    Return "Error during save: Connection could not be established"
                End If

410:            oCmd = New ADODB.Command
                ' oCmd and oConn are MainIO fields shared with the other save and delete methods.
                oCmd.ActiveConnection = oConn
                oCmd.CommandTimeout = iTimeout
                oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText

420:            If DateDiff(DateInterval.Second, CDate("7/12/1900"), drPlots.Item("Created")) < 1 Then
                    ' A Created earlier than, or within a second of, the CDate("7/12/1900") cutoff
                    ' means a new plot. The New Date(1900, 1, 1) placeholder is earlier whichever
                    ' way the current culture reads that text, so such a plot is inserted with
                    ' Created and LastUpdate both set from Now.
                    oCmd.CommandText = "insert into Plots (Notes,Stand,Created,LastUpdate)" & _
                                       " values ('" & drPlots.Item("Notes") & "','" & _
                                                      drPlots.Item("Stand") & "','" & _
                                                      Now & "','" & _
                                                      Now & "');"
430:            Else
                    ' An update keeps Created as the key but can move the plot to another stand by
                    ' rewriting Stand.
                    oCmd.CommandText = "update Plots set" & _
                                       " Notes = '" & drPlots.Item("Notes") & "'," & _
                                       " LastUpdate = '" & Now & "'," & _
                                       " Stand = '" & drPlots.Item("Stand") & "'" & _
                                       " where Created = #" & SqlDate(drPlots.Item("Created")) & "#;"

                End If

440:            oCmd.Execute()

            End If

999:        Exit Function

' Returns the label number and the error description in place of the empty result.
ErrorHandler:
            Return "Internal Error (" & Err.Erl & "): " & Err.Description

    End Function

    ''' <summary>
    ''' Delete a Plots record
    ''' </summary>
    ''' <param name="dtCreated">Record key</param>
    Public Function PlotsDelete(ByVal dtCreated As Date) As String

        ' Deletes the plot row first, then calls TreesDelete with the same Created, which removes
        ' every tree whose Plot holds that date.
        On Error GoTo ErrorHandler
100:

110:        PlotsDelete = ""                      ' Init

200:        If Not EstablishConnection() Then
                Return "Error during save: Connection could not be established"
            End If


210:        oCmd = New ADODB.Command
            oCmd.ActiveConnection = oConn
            oCmd.CommandTimeout = iTimeout
            oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText

220:        oCmd.CommandText = "delete from Plots where Created = #" & SqlDate(dtCreated) & "#;"

230:        oCmd.Execute()

300:        TreesDelete(dtCreated)

999:        Exit Function

ErrorHandler:
            ' Any error gives this fixed text, without the label number or the error description.
            Return "Error during save: Please retry."

    End Function

#End Region

#Region " Trees Methods "

    ''' <summary>
    ''' Return Trees for this Plot
    ''' </summary>
    Public Function TreesRead(ByVal dtPlot As Date) As DataTable

        Dim drRow As DataRow
        Dim dt As New DataTable

        dt.Columns.Add("SpeciesCode", Type.GetType("System.String"))
        ' DBH, Quantity, TaperFactor and TreeID are Int32 here, while Exporting's Trees table
        ' holds them as Long.
        dt.Columns.Add("DBH", Type.GetType("System.Int32"))
        dt.Columns.Add("Length", Type.GetType("System.Decimal"))
        dt.Columns.Add("ClassID", Type.GetType("System.String"))
        dt.Columns.Add("TenYear", Type.GetType("System.String"))
        dt.Columns.Add("Quantity", Type.GetType("System.Int32"))
        dt.Columns.Add("TaperFactor", Type.GetType("System.Int32"))
        dt.Columns.Add("Plot", Type.GetType("System.DateTime"))
        dt.Columns.Add("Created", Type.GetType("System.DateTime"))
        dt.Columns.Add("LastUpdate", Type.GetType("System.DateTime"))
        dt.Columns.Add("TreeID", Type.GetType("System.Int32"))

        ' As in PlotsRead, a failed connection returns Nothing rather than an empty table.
        If EstablishConnection() = True Then

            oRS = New ADODB.Recordset
            oRS.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            oRS.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            oRS.LockType = ADODB.LockTypeEnum.adLockOptimistic
            ' order by 10 desc sorts on the tenth column of select * in the database table's
            ' column order, largest first.
            oRS = oConn.Execute("select * from Trees where Plot = #" & SqlDate(dtPlot) & "# order by 10 desc;")

            If oRS.EOF = False Then

                oRS.MoveFirst()
                Do While Not oRS.EOF

                    drRow = dt.NewRow
                    drRow("SpeciesCode") = oRS.Fields("SpeciesCode").Value
                    drRow("DBH") = oRS.Fields("DBH").Value
                    drRow("Length") = oRS.Fields("Length").Value
                    drRow("ClassID") = oRS.Fields("ClassID").Value
                    drRow("TenYear") = oRS.Fields("TenYear").Value
                    drRow("Quantity") = oRS.Fields("Quantity").Value
                    drRow("TaperFactor") = oRS.Fields("TaperFactor").Value
                    drRow("Plot") = oRS.Fields("Plot").Value
                    drRow("Created") = oRS.Fields("Created").Value
                    drRow("LastUpdate") = oRS.Fields("LastUpdate").Value
                    drRow("TreeID") = oRS.Fields("TreeID").Value
                    dt.Rows.Add(drRow)
                    oRS.MoveNext()

                Loop

            End If

            TreesRead = dt
            oRS.Close()

        Else

            Return Nothing

        End If

    End Function

    ''' <summary>
    ''' Save a Trees record
    ''' </summary>
    ''' <param name="dtPlot">Trees.Plot</param>
    ''' <param name="dtTrees">Trees records to save</param>
    Public Function TreesSave(ByVal dtPlot As Date, ByVal dtTrees As DataTable) As String

        ' Replaces all trees of one plot inside a transaction. It deletes them, then inserts every
        ' row of dtTrees with TreeID numbered from 1 in row order, and commits only if nothing
        ' failed. Each row's TaperFactor comes from the species table, looked up by SpeciesCode,
        ' not from the row itself. Returns an empty string on success.
        Dim iRow As Integer
        Dim oRow As DataRow
        Dim dt As DataTable
        Dim oSpeciesRows() As DataRow
        Dim iTaperFactor As Integer

        On Error GoTo ErrorHandler
100:

110:        TreesSave = ""                      ' Init

120:        dt = SpeciesRead()

200:        If Not EstablishConnection() Then
                ' This return comes before BeginTrans, so no transaction is left open.
                Return "Error during save: Connection could not be established"
            End If

            ' The delete and the inserts run in one transaction, so a failed insert keeps the old trees.
            oConn.BeginTrans()
210:        TreesSave = TreesDelete(dtPlot)
            ' TreesDelete returns an empty string on success; any message stops the inserts, and
            ' the transaction is rolled back below.
            If Len(TreesSave) <= 0 Then

220:            iRow = 0

310:            For Each oRow In dtTrees.Rows

320:                iRow = iRow + 1

                    ' Select filters SpeciesRead's table on Code. Appending an empty string turns
                    ' a DBNull code into '', and doubling quotes keeps the filter expression valid
                    ' for a code that contains an apostrophe.
                    oSpeciesRows = dt.Select("Code = '" & Replace(oRow("SpeciesCode") & "", "'", "''") & "'")
                    ' When no species matches, or its TaperFactor is not numeric, the default 78
                    ' is written.
                    If oSpeciesRows.Length = 0 Then
                        ' Should never happen but just in case
                        iTaperFactor = 78
                    Else
                        If IsNumeric(oSpeciesRows(0).Item("TaperFactor")) Then
                            iTaperFactor = oSpeciesRows(0).Item("TaperFactor")
                        Else
                            iTaperFactor = 78
                        End If
                    End If

330:                oCmd = New ADODB.Command
                    oCmd.ActiveConnection = oConn
                    oCmd.CommandTimeout = iTimeout
                    oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText

                    ' Text values are quoted into the SQL with their quotes doubled, while DBH,
                    ' Length and Quantity go through the three ? placeholders. Str puts a leading
                    ' space before a positive number and Trim removes it, so a taper factor of 78
                    ' is written as 78, and the third row gets TreeID 3.
                    oCmd.CommandText = "insert into Trees (SpeciesCode,ClassID,DBH,Length,TenYear,Quantity,TaperFactor,Plot,Created,LastUpdate,TreeID)" & _
                                       " values ('" & Replace(oRow("SpeciesCode") & "", "'", "''") & "','" & _
                                                      Replace(oRow("ClassID") & "", "'", "''") & "'," & _
                                                      "?," & _
                                                      "?,'" & _
                                                      Replace(oRow("TenYear") & "", "'", "''") & "'," & _
                                                      "?," & _
                                                      Trim(Str(iTaperFactor)) & ",'" & _
                                                      dtPlot & "','" & _
                                                      Now & "','" & _
                                                      Now & "'," & _
                                                      Trim(Str(iRow)) & ");"

                    ' ADO binds ? placeholders by position, so these appends must stay in DBH,
                    ' Length, Quantity order to match the SQL text.
                    oCmd.Parameters.Append(oCmd.CreateParameter("DBH", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, oRow("DBH")))
                    oCmd.Parameters.Append(oCmd.CreateParameter("Length", ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, 0, oRow("Length")))
                    oCmd.Parameters.Append(oCmd.CreateParameter("Quantity", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, oRow("Quantity")))

340:                oCmd.Execute()

                Next

            End If
            ' This commit or rollback settles the delete and all the inserts together.
            If Len(TreesSave) <= 0 Then oConn.CommitTrans() Else oConn.RollbackTrans()

999:        Exit Function

ErrorHandler:
            ' Rolling back here undoes the delete and any inserts made before the error; the label
            ' number and description are then returned.
            oConn.RollbackTrans()
            Return "Internal Error (" & Err.Erl & "): " & Err.Description

    End Function

    ''' <summary>
    ''' Delete the Trees records of a plot
    ''' </summary>
    Public Function TreesDelete(ByVal dtPlot As Date) As String

        ' Removes every tree whose Plot equals dtPlot. An empty string means success, and any
        ' error gives a fixed retry message.
        On Error GoTo ErrorHandler
100:

110:        TreesDelete = ""                      ' Init

200:        If Not EstablishConnection() Then
                Return "Error during save: Connection could not be established"
            End If


210:        oCmd = New ADODB.Command
            oCmd.ActiveConnection = oConn
            oCmd.CommandTimeout = iTimeout
            oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText

220:        oCmd.CommandText = "delete from Trees where Plot = #" & SqlDate(dtPlot) & "#;"

230:        oCmd.Execute()

999:        Exit Function

ErrorHandler:
            Return "Error during save: Please retry."

    End Function

#End Region

#Region " TreesCalc Methods "

    ''' <summary>
    ''' Save a treescalc record
    ''' </summary>
    Public Function TreesCalcSave(ByVal dtCreated As Date, _
                                  ByVal iTreeID As Integer, _
                                  ByVal dTreeCount As Decimal, _
                                  ByVal dBasalArea As Decimal, _
                                  ByVal dVolume As Decimal, _
                                  ByVal iNumberOfPlots As Integer, _
                                  ByVal i2InchDiameter As Integer, _
                                  ByVal dWeighted As Decimal) As String
        ' Inserts one TreesCalc row for the tree identified by dtCreated and iTreeID. The three
        ' average columns and the two totals start at 0, and TreesCalcAveDiameterBySpecies later
        ' fills AveDiameterBySpecies. Numbers go through Str, which always writes a period as the
        ' decimal point: 2.5 becomes " 2.5", and Trim leaves 2.5. Returns an empty string on
        ' success, Error when no connection is made, and Internal Error with the label otherwise.
        On Error GoTo ErrorHandler
100:        If Not EstablishConnection() Then
                Return "Error"
            End If

200:        oCmd = New ADODB.Command
            oCmd.ActiveConnection = oConn
            oCmd.CommandTimeout = iTimeout
            oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText

210:        oCmd.CommandText = "insert into TreesCalc (Created,TreeID,TreeCount,BasalArea,Volume,NumberOfPlots,2InchDiameter,AveDiameterBySpecies,AveDiameterByClass,AveDiameterByClassSpecies,Weighted,TotalNo,TotalNoByClass)" & _
                               " values ('" & dtCreated.ToString & "'," & _
                                              Trim(Str(iTreeID)) & "," & _
                                              Trim(Str(dTreeCount)) & "," & _
                                              Trim(Str(dBasalArea)) & "," & _
                                              Trim(Str(dVolume)) & "," & _
                                              Trim(Str(iNumberOfPlots)) & "," & _
                                              Trim(Str(i2InchDiameter)) & ",0,0,0," & _
                                              Trim(Str(dWeighted)) & ",0,0);"

220:        oCmd.Execute()

999:        Return ""

ErrorHandler:
            Return "Internal Error (" & Err.Erl & "): " & Err.Description

    End Function

    ''' <summary>
    ''' Save a treescalctimber record
    ''' </summary>
    Public Function TreesCalcTimberSave(ByVal dtCreated As Date, _
                                        ByVal iTreeID As Integer, _
                                        ByVal sClassID As String, _
                                        ByVal dSplit As Decimal, _
                                        ByVal dVolume As Decimal) As String
        ' Inserts one TreesCalcTimber row for a tree and class, with ClassID trimmed, its quotes
        ' doubled and TreeVolume starting at 0. Numbers go through Str, so they use a period as
        ' the decimal point in any culture.
        On Error GoTo ErrorHandler
100:        If Not EstablishConnection() Then
                Return "Error"
            End If

200:        oCmd = New ADODB.Command
            oCmd.ActiveConnection = oConn
            oCmd.CommandTimeout = iTimeout
            oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText

210:        oCmd.CommandText = "insert into TreesCalcTimber (Created,TreeID,ClassID,Split,Volume,TreeVolume)" & _
                               " values ('" & dtCreated.ToString & "'," & _
                                              Trim(Str(iTreeID)) & ",'" & _
                                              Replace(Trim(sClassID), "'", "''") & "'," & _
                                              Trim(Str(dSplit)) & "," & _
                                              Trim(Str(dVolume)) & ",0);"

220:        oCmd.Execute()

999:        Return ""

ErrorHandler:
            Return "Internal Error (" & Err.Erl & "): " & Err.Description

    End Function

    ''' <summary>
    ''' Populate treescalc.avediameterbyspecies
    ''' </summary>
    Public Function TreesCalcAveDiameterBySpecies() As Object

        ' For each property, stand and species group, it divides every tree's DBH times TreeCount
        ' by the group total and stores the result in that tree's TreesCalc row. It never calls
        ' EstablishConnection, so oConn must already be open, and the TreesCalc rows must already
        ' exist, e.g. from TreesCalcSave. It always returns an empty string, and errors are not
        ' caught.
        Dim oRs1 As New ADODB.Recordset
        Dim oRs2 As ADODB.Recordset
        Dim dAveDiameterBySpecies As Decimal

        oRs1.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        oRs1.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
        oRs1.LockType = ADODB.LockTypeEnum.adLockOptimistic
        ' The outer query groups the joined Stands, Plots, Trees and TreesCalc rows by property,
        ' stand and species; its fourth field is the group's sum of TreeCount times Quantity.
        oRs1 = oConn.Execute("select a.Property, b.Stand, c.SpeciesCode, sum((d.TreeCount * c.Quantity)) from Stands a, Plots b, Trees c, TreesCalc d where a.Created = b.Stand and b.Created = c.Plot and c.Created = d.Created and c.TreeID = d.TreeID group by a.Property, b.Stand, c.SpeciesCode order by a.Property, b.Stand, c.SpeciesCode;")

        Do While Not oRs1.EOF

            oRs2 = New ADODB.Recordset
            oRs2.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            oRs2.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            oRs2.LockType = ADODB.LockTypeEnum.adLockOptimistic
            ' The inner query selects that group's trees with their DBH and TreeCount, matching
            ' the outer row's property, stand and species.
            oRs2 = oConn.Execute("select c.Created, c.TreeID, c.DBH, d.TreeCount from Stands a, Plots b, Trees c, TreesCalc d where a.Created = b.Stand and b.Created = c.Plot and c.Created = d.Created and c.TreeID = d.TreeID and a.Property = #" & SqlDate(oRs1.Fields("Property").Value) & "# and Stand = #" & SqlDate(oRs1.Fields("Stand").Value) & "# and SpeciesCode = '" & Replace(oRs1.Fields("SpeciesCode").Value & "", "'", "''") & "' order by a.Property, b.Stand, c.Created, c.TreeID;")

            Do While Not oRs2.EOF

                ' Each tree gets DBH times TreeCount divided by the group sum: DBH 12 and
                ' TreeCount 2 against a sum of 10 give 24 / 10 = 2.4. A group sum of 0 makes this
                ' step throw, and with no error handler the exception leaves the method.
                dAveDiameterBySpecies = oRs2.Fields("DBH").Value * oRs2.Fields("TreeCount").Value
                dAveDiameterBySpecies = dAveDiameterBySpecies / oRs1.Fields(3).Value

                oCmd = New ADODB.Command
                oCmd.ActiveConnection = oConn
                oCmd.CommandTimeout = iTimeout
                oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText

                ' The update finds the tree's TreesCalc row by the same Created and TreeID pair
                ' the join uses.
                oCmd.CommandText = "update TreesCalc set AveDiameterBySpecies = " & Trim(Str(dAveDiameterBySpecies)) & " where Created = #" & SqlDate(oRs2.Fields("Created").Value) & "# and TreeID = " & oRs2.Fields("TreeID").Value & ";"


                oCmd.Execute()

                oRs2.MoveNext()

            Loop

            ' The inner recordset is closed and released on each pass before the outer one moves
            ' on.
            oRs2.Close()
            oRs2 = Nothing

            oRs1.MoveNext()

        Loop

        oRs1.Close()
        oRs1 = Nothing

        ' Ensure any RCW's are released
        System.GC.Collect() ' collect all generations.

        Return ""

    End Function

#End Region

End Class
