' Reads and writes the tables behind user-defined practices, user-defined volume units and
' township ranges through the shared ADODB connection that EstablishConnection opens. Each method
' opens or reuses that connection first and gives up quietly when it cannot: readers return an
' empty result, Nothing or a zero/blank value, and writers return an error string. Save methods
' for the unit-of-measure tables first clear the table through the matching Delete method and then
' insert the rows passed in. Writers report success as an empty string, and their error handlers
' use the numbered labels so Err.Erl names the step that failed.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports ADODB
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.InteropServices
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Management
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class MainIO

    ''' <summary>
    ''' Merges the distinct ranges for one state, county and township from PrincipalMeridian and
    ''' Properties into one list keyed by the range value, returning an empty list when no
    ''' connection is available.
    ''' </summary>
    Public Function PrincipalMeridianRangeList(ByVal sState As String, ByVal sCounty As String, ByVal sTownship As String) As SortedList
        Dim slRanges As New SortedList()
        Dim sSQL As String
        If EstablishConnection() Then
            ' Single quotes are doubled so that names containing an apostrophe still match as
            ' literal text.
            sSQL = "select distinct Range from PrincipalMeridian where State = '" & Replace(sState, "'", "''") & "' and County = '" & Replace(sCounty, "'", "''") & _
                "' and Township = '" & Replace(sTownship, "'", "''") & "' order by Range"

            oRS = New ADODB.Recordset
            oRS.CursorLocation = CursorLocationEnum.adUseClient
            oRS.CursorType = CursorTypeEnum.adOpenDynamic
            oRS.LockType = LockTypeEnum.adLockOptimistic

            oRS = oConn.Execute(sSQL)
            While (Not (oRS.EOF))
                ' The query is distinct, so the first table's rows can be added without a key
                ' check; SortedList.Add would throw on a repeated key.
                slRanges.Add(oRS.Fields("Range").Value, oRS.Fields("Range").Value)
                oRS.MoveNext()
            End While
            oRS.Close()

            ' The final order comes from the SortedList comparing its keys, not from either
            ' query's order by.
            sSQL = "select distinct Range from Properties where State = '" & Replace(sState, "'", "''") & "' and County = '" & Replace(sCounty, "'", "''") & _
                "' and Township = '" & Replace(sTownship, "'", "''") & "' order by Range"

            oRS = New ADODB.Recordset
            oRS.CursorLocation = CursorLocationEnum.adUseClient
            oRS.CursorType = CursorTypeEnum.adOpenDynamic
            oRS.LockType = LockTypeEnum.adLockOptimistic

            oRS = oConn.Execute(sSQL)
            While (Not (oRS.EOF))
                ' A range found in both tables is skipped here, so each range appears once in the
                ' result.
                If slRanges.ContainsKey(oRS.Fields("Range").Value) = False Then
                    slRanges.Add(oRS.Fields("Range").Value, oRS.Fields("Range").Value)
                End If
                oRS.MoveNext()
            End While
            oRS.Close()
        End If

        Return slRanges
    End Function

    ''' <summary>
    ''' Empties the whole UnitOfMeasureUserDefined table and returns an empty string on success; any
    ''' runtime error becomes a fixed retry message instead of a raised exception.
    ''' </summary>
    Public Function UnitOfMeasureUserDefinedDelete() As String

        On Error GoTo ErrorHandler

100:
110:    Dim sError As String = ""

200:    If EstablishConnection() = False Then
            sError = "Error during save: Connection could not be established"
        Else

210:        oCmd = New ADODB.Command
            oCmd.ActiveConnection = oConn
            oCmd.CommandTimeout = iTimeout
            oCmd.CommandType = CommandTypeEnum.adCmdText

220:        oCmd.CommandText = "delete from UnitOfMeasureUserDefined;"

230:        oCmd.Execute()
        End If

999:    Return sError

ErrorHandler:
        Return "Error during save: Please retry."

    End Function

    ''' <summary>
    ''' Returns every user-defined volume row ordered by StandingTree, DBH and Length, an empty
    ''' table when there are none, and Nothing when no connection could be made.
    ''' </summary>
    Public Function UnitOfMeasureUserDefinedRead() As DataTable

        Dim dt As New DataTable
        Dim dr As DataRow

        ' The typed columns match the fields UnitOfMeasureUserDefinedSave inserts, so a table from
        ' here can be edited and passed straight back to it.
        dt.Columns.Add("StandingTree", Type.GetType("System.Boolean"))
        dt.Columns.Add("DBH", Type.GetType("System.Int32"))
        dt.Columns.Add("Length", Type.GetType("System.Decimal"))
        dt.Columns.Add("Volume", Type.GetType("System.Int32"))

        If EstablishConnection() Then

            oRS = New ADODB.Recordset
            oRS.CursorLocation = CursorLocationEnum.adUseClient
            oRS.CursorType = CursorTypeEnum.adOpenDynamic
            oRS.LockType = LockTypeEnum.adLockOptimistic

            oRS = oConn.Execute("select * from UnitOfMeasureUserDefined order by StandingTree, DBH, Length;")
            If oRS.EOF = False Then
                oRS.MoveFirst()
                While Not oRS.EOF

                    dr = dt.NewRow()

                    dr("StandingTree") = oRS.Fields("StandingTree").Value
                    dr("DBH") = oRS.Fields("DBH").Value
                    dr("Length") = oRS.Fields("Length").Value
                    dr("Volume") = oRS.Fields("Volume").Value

                    dt.Rows.Add(dr)

                    oRS.MoveNext()
                End While
            End If
            UnitOfMeasureUserDefinedRead = dt
            oRS.Close()

        Else
            UnitOfMeasureUserDefinedRead = Nothing
        End If

    End Function

    ''' <summary>
    ''' Replaces the whole UnitOfMeasureUserDefined table with the rows of the given DataTable,
    ''' returning an empty string on success or an error message.
    ''' </summary>
    Public Function UnitOfMeasureUserDefinedSave(ByVal dtUnitOfMeasureUserDefined As DataTable) As String

        On Error GoTo ErrorHandler

100:
110:    Dim sError As String = ""
        Dim drUnitOfMeasureUserDefined As DataRow

200:    If EstablishConnection() = False Then
            sError = "Error during save: Connection could not be established"
        Else
            ' The delete and the inserts run in one transaction, so a failed insert keeps the old rows.
            oConn.BeginTrans()
210:        sError = UnitOfMeasureUserDefinedDelete()
            ' UnitOfMeasureUserDefinedDelete traps its own errors and returns a message, so a
            ' failed delete shows up here as a non-empty string rather than a jump to
            ' ErrorHandler.
            If Len(sError) > 0 Then
                oConn.RollbackTrans()
                GoTo 999
            End If

300:        oCmd = New ADODB.Command
            oCmd.ActiveConnection = oConn
            oCmd.CommandTimeout = iTimeout
            oCmd.CommandType = CommandTypeEnum.adCmdText

310:        For Each drUnitOfMeasureUserDefined In dtUnitOfMeasureUserDefined.Rows

320:            oCmd.CommandText = "insert into UnitOfMeasureUserDefined (StandingTree,DBH,Length,Volume) values (" & drUnitOfMeasureUserDefined("StandingTree") & "," & drUnitOfMeasureUserDefined("DBH") & "," & drUnitOfMeasureUserDefined("Length") & "," & drUnitOfMeasureUserDefined("Volume") & ");"

340:            oCmd.Execute()
            Next
            oConn.CommitTrans()

        End If

999:    Return sError

' Err.Erl is the last numbered label passed, so a failing insert gives a message such as "Internal
' Error (340): " followed by the description.
ErrorHandler:
        oConn.RollbackTrans()
        Return "Internal Error (" & Err.Erl & "): " & Err.Description

    End Function

    ''' <summary>
    ''' Empties the UnitOfMeasureUserDefinedDisplay table, with the same empty-string or fixed retry
    ''' message result as UnitOfMeasureUserDefinedDelete.
    ''' </summary>
    Public Function UnitOfMeasureUserDefinedDisplayDelete() As String

        On Error GoTo ErrorHandler

100:
110:    Dim sError As String = ""

200:    If EstablishConnection() = False Then
            sError = "Error during save: Connection could not be established"
        Else

210:        oCmd = New ADODB.Command
            oCmd.ActiveConnection = oConn
            oCmd.CommandTimeout = iTimeout
            oCmd.CommandType = CommandTypeEnum.adCmdText

220:        oCmd.CommandText = "delete from UnitOfMeasureUserDefinedDisplay;"

230:        oCmd.Execute()
        End If

999:    Return sError

ErrorHandler:
        Return "Error during save: Please retry."

    End Function

    ''' <summary>
    ''' Returns a table holding at most one row, taken from the first record of
    ''' UnitOfMeasureUserDefinedDisplay; Nothing when no connection could be made.
    ''' </summary>
    Public Function UnitOfMeasureUserDefinedDisplayRead() As DataTable

        Dim dt As New DataTable
        Dim dr As DataRow

        ' A column name starting with a digit is kept as is because both the read and the insert
        ' refer to the field by this exact name.
        dt.Columns.Add("16ft", Type.GetType("System.Boolean"))
        dt.Columns.Add("DisplayName", Type.GetType("System.String"))

        If EstablishConnection() Then

            oRS = New ADODB.Recordset
            oRS.CursorLocation = CursorLocationEnum.adUseClient
            oRS.CursorType = CursorTypeEnum.adOpenDynamic
            oRS.LockType = LockTypeEnum.adLockOptimistic

            oRS = oConn.Execute("select * from UnitOfMeasureUserDefinedDisplay;")
            If oRS.EOF = False Then
                oRS.MoveFirst()

                dr = dt.NewRow()

                dr("16ft") = oRS.Fields("16ft").Value
                dr("DisplayName") = oRS.Fields("DisplayName").Value

                dt.Rows.Add(dr)

            End If
            UnitOfMeasureUserDefinedDisplayRead = dt
            oRS.Close()

        Else
            UnitOfMeasureUserDefinedDisplayRead = Nothing
        End If

    End Function

    ''' <summary>
    ''' Clears UnitOfMeasureUserDefinedDisplay and writes back the given table's rows, without a
    ''' transaction, so a failed insert leaves the table empty.
    ''' </summary>
    Public Function UnitOfMeasureUserDefinedDisplaySave(ByVal dtUnitOfMeasureUserDefinedDisplay As DataTable) As String

        On Error GoTo ErrorHandler

100:
110:    Dim sError As String = ""
        Dim drUnitOfMeasureUserDefinedDisplay As DataRow
        Dim iCounter As Int32

200:    If EstablishConnection() = False Then
            sError = "Error during save: Connection could not be established"
        Else
210:        sError = UnitOfMeasureUserDefinedDisplayDelete()
            ' The delete's error message is returned unchanged and nothing is inserted.
            If Len(sError) > 0 Then GoTo 999

220:        iCounter = 0

300:        For Each drUnitOfMeasureUserDefinedDisplay In dtUnitOfMeasureUserDefinedDisplay.Rows
                iCounter = iCounter + 1
310:            oCmd = New ADODB.Command
                oCmd.ActiveConnection = oConn
                oCmd.CommandTimeout = iTimeout
                oCmd.CommandType = CommandTypeEnum.adCmdText

320:            oCmd.CommandText = "insert into UnitOfMeasureUserDefinedDisplay (16ft,DisplayName) values (" & drUnitOfMeasureUserDefinedDisplay("16ft") & ",'" & Replace(drUnitOfMeasureUserDefinedDisplay("DisplayName").ToString(), "'", "''") & "');"

340:            oCmd.Execute()
                ' Leaving the loop after one insert means only the first row is stored, matching
                ' the read, which returns only one record; an empty table leaves the display table
                ' empty.
                Exit For
            Next

        End If

999:    Return sError

ErrorHandler:
        Return "Internal Error (" & Err.Erl & "): " & Err.Description

    End Function

    ''' <summary>
    ''' Returns all practices as an ID and name table, empty when there are none and Nothing when no
    ''' connection could be made.
    ''' </summary>
    Public Function PracticesRead() As DataTable

        Dim dt As New DataTable
        Dim dr As DataRow

        dt.Columns.Add("PracticeID", Type.GetType("System.Int32"))
        dt.Columns.Add("Practice", Type.GetType("System.String"))

        If EstablishConnection() Then
            oRS = New ADODB.Recordset
            oRS.CursorLocation = CursorLocationEnum.adUseClient
            oRS.CursorType = CursorTypeEnum.adOpenDynamic
            oRS.LockType = LockTypeEnum.adLockOptimistic

            ' The order by uses column positions, so rows sort by the table's second column and
            ' then its first, whatever their names.
            oRS = oConn.Execute("select * from Practices order by 2,1;")
            If oRS.EOF = False Then
                oRS.MoveFirst()
                While Not oRS.EOF
                    dr = dt.NewRow()

                    dr("PracticeID") = oRS.Fields("PracticeID").Value
                    dr("Practice") = oRS.Fields("Practice").Value

                    dt.Rows.Add(dr)

                    oRS.MoveNext()
                End While
            End If
            PracticesRead = dt
            oRS.Close()
        Else
            PracticesRead = Nothing
        End If

    End Function

    ''' <summary>
    ''' Looks up a practice ID by exact name; 0 means not found or no connection, which is also the
    ''' ID that PracticesSave treats as a new practice.
    ''' </summary>
    Public Function PracticesReadByPractice(ByVal sPractice As String) As Integer
        Dim iPracticeID As Integer = 0
        If EstablishConnection() Then
            oRS = New ADODB.Recordset
            oRS.CursorLocation = CursorLocationEnum.adUseClient
            oRS.CursorType = CursorTypeEnum.adOpenDynamic
            oRS.LockType = LockTypeEnum.adLockOptimistic

            ' If several rows share the name, the one sorting first on the table's first column
            ' wins.
            oRS = oConn.Execute("select * from Practices where Practice = '" & Replace(sPractice, "'", "''") & "' order by 1;")
            If oRS.EOF = False Then
                oRS.MoveFirst()
                iPracticeID = oRS.Fields("PracticeID").Value
            End If
            oRS.Close()
        End If
        PracticesReadByPractice = iPracticeID
    End Function

    ''' <summary>
    ''' Returns the name for a practice ID, or an empty string when the ID is not found or no
    ''' connection could be made.
    ''' </summary>
    Public Function PracticesReadByPracticeID(ByVal iPracticeID As Integer) As String
        Dim sPractice As String = ""

        If EstablishConnection() Then
            oRS = New ADODB.Recordset
            oRS.CursorLocation = CursorLocationEnum.adUseClient
            oRS.CursorType = CursorTypeEnum.adOpenDynamic
            oRS.LockType = LockTypeEnum.adLockOptimistic

            ' Str puts a leading space before non-negative numbers, so Trim removes it; for
            ' example, 7 becomes "7" instead of " 7".
            oRS = oConn.Execute("select * from Practices where PracticeID = " & Trim(Str(iPracticeID)) & " order by 1;")
            If oRS.EOF = False Then
                oRS.MoveFirst()
                sPractice = oRS.Fields("Practice").Value
            End If
            oRS.Close()
        End If
        PracticesReadByPracticeID = sPractice
    End Function

    ''' <summary>
    ''' Inserts or renames one practice depending on its PracticeID, returning an empty string on
    ''' success or a message describing the problem.
    ''' </summary>
    Public Function PracticesSave(ByVal drPractice As DataRow) As String

        On Error GoTo ErrorHandler

100:
110:    Dim sError As String = ""

200:    If Len(Trim(drPractice("Practice"))) = 0 Then sError = "Practice must be enterred"

300:    If Len(Trim(sError)) = 0 Then
            If EstablishConnection() = False Then
                sError = "Error during save: Connection could not be established"
            Else
310:            oCmd = New ADODB.Command
                oCmd.ActiveConnection = oConn
                oCmd.CommandTimeout = iTimeout
                oCmd.CommandType = CommandTypeEnum.adCmdText

320:            If drPractice("PracticeID") = 0 Then
                    oCmd.CommandText = "insert into Practices (Practice) values ('" & Replace(drPractice("Practice").ToString(), "'", "''") & "');"
330:
                Else
                    oCmd.CommandText = "update Practices set Practice = '" & Replace(drPractice("Practice").ToString(), "'", "''") & "' where PracticeID = " & Trim(Str(drPractice("PracticeID"))) & ";"
                End If

340:            oCmd.Execute()
            End If
        End If

999:    Return sError

ErrorHandler:
        Return "Internal Error (" & Err.Erl & "): " & Err.Description

    End Function

    ''' <summary>
    ''' Deletes one practice by ID; an ID that matches no row deletes nothing and still returns an
    ''' empty string.
    ''' </summary>
    Public Function PracticesDelete(ByVal iPracticeID As Integer) As String

        On Error GoTo ErrorHandler

100:
110:    Dim sError As String = ""

200:    If EstablishConnection() = False Then
            sError = "Error during save: Connection could not be established"
        Else

210:        oCmd = New ADODB.Command
            oCmd.ActiveConnection = oConn
            oCmd.CommandTimeout = iTimeout
            oCmd.CommandType = CommandTypeEnum.adCmdText

220:        oCmd.CommandText = "delete from Practices where PracticeID = " & Trim(Str(iPracticeID)) & ";"

230:        oCmd.Execute()
        End If

999:    Return sError

' Any runtime error during the delete is reported with a fixed retry message rather than its
' description.
ErrorHandler:
        Return "Error during save: Please retry."

    End Function

End Class
