' Fills derived per-tree columns in the TreesCalc and TreesCalcTimber tables through the shared
' connection oConn, reusing the shared oCmd field for every write. Each TreesCalc routine first
' runs one grouped query that joins Stands to Plots to Trees to TreesCalc and totals TreeCount
' times Quantity per group. For each group it then reads the member trees with the same joins and
' issues one UPDATE per tree, keyed by Created and TreeID. Only trees that already have a
' TreesCalc row take part, so TreeCount must be filled before these routines run. The two delete
' routines empty the tables and report failure as a returned string, while the calculation
' routines have no error handler and let errors reach the caller.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports ADODB
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win

Partial Public Class MainIO

#Region " WinAnalyzeTrees"

#Region " TreesCalcAveDiameterByClass"

    ''' <summary>
    ''' For each property, stand and class group, stores DBH times TreeCount divided by the group's
    ''' sum of TreeCount times Quantity. For example, trees with DBH 10 and TreeCount 2 and DBH 20
    ''' and TreeCount 3, each with Quantity 1, give a sum of 5 and stored values 4 and 12. Those add
    ''' up to 16, the TreeCount-weighted mean DBH.
    ''' </summary>
    Function TreesCalcAveDiameterByClass()

        Dim oRs1 As New ADODB.Recordset
        Dim oRs2 As ADODB.Recordset
        Dim dAveDiameterByClass As Decimal
        ' Zero-based ordinal of the unnamed sum column, which follows Property, Stand and ClassID
        ' in the grouped query.
        Const iSumColumn = 3

        oRs1.CursorLocation = ADODB.CursorLocationEnum.adUseServer
        oRs1.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
        oRs1.LockType = ADODB.LockTypeEnum.adLockOptimistic

        ' Property and Stand are matched later as # delimited dates, so they act as date-valued
        ' keys that link to the parent rows' Created values.
        oRs1 = oConn.Execute("select a.Property, b.Stand, c.ClassID, sum((d.TreeCount * c.Quantity)) from Stands a, Plots b, Trees c, TreesCalc d where a.Created = b.Stand and b.Created = c.Plot and c.Created = d.Created and c.TreeID = d.TreeID group by a.Property, b.Stand, c.ClassID order by a.Property, b.Stand, c.ClassID;")

        Do While oRs1.EOF = False
            oRs2 = New ADODB.Recordset
            oRs2.CursorLocation = ADODB.CursorLocationEnum.adUseServer
            oRs2.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            oRs2.LockType = ADODB.LockTypeEnum.adLockOptimistic

            ' The ClassID value is appended to an empty string so a Null becomes empty, and its
            ' single quotes are doubled to keep the SQL literal intact.
            oRs2 = oConn.Execute("select c.Plot, c.Created, c.TreeID, c.DBH, d.TreeCount from Stands a, Plots b, Trees c, TreesCalc d" & _
                    " where a.Created = b.Stand and b.Created = c.Plot and c.Created = d.Created and c.TreeID = d.TreeID" & _
                    " and a.Property = #" & SqlDate(oRs1.Fields("Property").Value) & "# and Stand = #" & SqlDate(oRs1.Fields("Stand").Value) & "#" & _
                    " and ClassID = '" & Replace(oRs1.Fields("ClassID").Value & "", "'", "''") & "' order by a.Property, b.Stand, c.Created, c.TreeID;")

            Do While oRs2.EOF = False
                dAveDiameterByClass = oRs2.Fields("DBH").Value * oRs2.Fields("TreeCount").Value
                ' A zero or Null group sum makes this division raise an error, and nothing here
                ' catches it.
                dAveDiameterByClass = dAveDiameterByClass / oRs1.Fields(iSumColumn).Value
                ' A fresh command is built for every update and stored in the shared oCmd field,
                ' replacing whatever it held before.
                oCmd = New ADODB.Command
                oCmd.ActiveConnection = oConn 'Specify the connection to the Access database
                oCmd.CommandTimeout = iTimeout 'Specify a time of 60 seconds for the command to complete
                oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText
                ' Str always writes a period as the decimal separator, whatever the locale, and
                ' puts a leading space before positive numbers, which Trim removes.
                oCmd.CommandText = "update TreesCalc set AveDiameterByClass = " & Trim(Str(dAveDiameterByClass)) & " where Created = #" & SqlDate(oRs2.Fields("Created").Value) & "# and TreeID = " & oRs2.Fields("TreeID").Value & ";"
                oCmd.Execute()
                oRs2.MoveNext()
            Loop

            ' Each inner recordset is closed before the outer cursor advances, so only one group's
            ' tree list stays open at a time.
            oRs2.Close()
            oRs2 = Nothing
            oRs1.MoveNext()
        Loop

        oRs1.Close()
        oRs1 = Nothing

        GC.Collect()

        Return ""

    End Function

#End Region

#Region " TreesCalcAveDiameterByClassSpecies"

    ''' <summary>
    ''' Works like the per-class average but groups by class and species together. Each tree's share
    ''' is divided by the total for its own species within its class.
    ''' </summary>
    Function TreesCalcAveDiameterByClassSpecies()

        Dim oRs1 As New ADODB.Recordset
        Dim oRs2 As ADODB.Recordset
        Dim dAveDiameterByClassSpecies As Decimal
        ' The sum column comes after Property, Stand, ClassID and SpeciesCode, so its ordinal is
        ' 4.
        Const iSumColumn = 4

        oRs1.CursorLocation = ADODB.CursorLocationEnum.adUseServer
        oRs1.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
        oRs1.LockType = ADODB.LockTypeEnum.adLockOptimistic

        oRs1 = oConn.Execute("select a.Property, b.Stand, c.ClassID, c.SpeciesCode, sum((d.TreeCount * c.Quantity)) from Stands a, Plots b, Trees c, TreesCalc d where a.Created = b.Stand and b.Created = c.Plot and c.Created = d.Created and c.TreeID = d.TreeID group by a.Property, b.Stand, c.ClassID, c.SpeciesCode order by a.Property, b.Stand, c.ClassID, c.SpeciesCode;")

        Do While oRs1.EOF = False
            oRs2 = New ADODB.Recordset
            oRs2.CursorLocation = ADODB.CursorLocationEnum.adUseServer
            oRs2.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            oRs2.LockType = ADODB.LockTypeEnum.adLockOptimistic

            ' SpeciesCode is escaped the same way as ClassID, turning Null into empty text and
            ' doubling any quotes.
            oRs2 = oConn.Execute("select c.Created, c.TreeID, c.DBH, d.TreeCount from Stands a, Plots b, Trees c, TreesCalc d" & _
                    " where a.Created = b.Stand and b.Created = c.Plot and c.Created = d.Created and c.TreeID = d.TreeID" & _
                    " and a.Property = #" & SqlDate(oRs1.Fields("Property").Value) & "# and Stand = #" & SqlDate(oRs1.Fields("Stand").Value) & "#" & _
                    " and ClassID = '" & Replace(oRs1.Fields("ClassID").Value & "", "'", "''") & "' and SpeciesCode = '" & Replace(oRs1.Fields("SpeciesCode").Value & "", "'", "''") & "' order by a.Property, b.Stand, c.Created, c.TreeID;")

            Do While oRs2.EOF = False
                dAveDiameterByClassSpecies = oRs2.Fields("DBH").Value * oRs2.Fields("TreeCount").Value
                dAveDiameterByClassSpecies = dAveDiameterByClassSpecies / oRs1.Fields(iSumColumn).Value
                oCmd = New ADODB.Command
                oCmd.ActiveConnection = oConn 'Specify the connection to the Access database
                oCmd.CommandTimeout = iTimeout 'Specify a time of 60 seconds for the command to complete
                oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText
                oCmd.CommandText = "update TreesCalc set AveDiameterByClassSpecies = " & Trim(Str(dAveDiameterByClassSpecies)) & " where Created = #" & SqlDate(oRs2.Fields("Created").Value) & "# and TreeID = " & oRs2.Fields("TreeID").Value & ";"
                oCmd.Execute()
                oRs2.MoveNext()
            Loop

            oRs2.Close()
            oRs2 = Nothing
            oRs1.MoveNext()
        Loop

        oRs1.Close()
        oRs1 = Nothing

        GC.Collect()

        Return ""

    End Function

#End Region

#Region " TreesCalcTotalNo"

    ''' <summary>
    ''' Writes the stand total of TreeCount times Quantity to every tree in that stand. For example,
    ''' trees with TreeCount 2 and Quantity 3 and with TreeCount 1 and Quantity 1 both get TotalNo
    ''' 7.
    ''' </summary>
    Function TreesCalcTotalNo() As String

        Dim oRs1 As New ADODB.Recordset
        Dim oRs2 As ADODB.Recordset
        Const iSumColumn = 2

        oRs1.CursorLocation = ADODB.CursorLocationEnum.adUseServer
        oRs1.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
        oRs1.LockType = ADODB.LockTypeEnum.adLockOptimistic

        ' Grouping by property and stand only, so the sum is the unnamed column at ordinal 2.
        oRs1 = oConn.Execute("select a.Property, b.Stand, sum((d.TreeCount * c.Quantity)) from Stands a, Plots b, Trees c, TreesCalc d where a.Created = b.Stand and b.Created = c.Plot and c.Created = d.Created and c.TreeID = d.TreeID group by a.Property, b.Stand order by a.Property, b.Stand;")

        Do While oRs1.EOF = False
            oRs2 = New ADODB.Recordset
            oRs2.CursorLocation = ADODB.CursorLocationEnum.adUseServer
            oRs2.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            oRs2.LockType = ADODB.LockTypeEnum.adLockOptimistic

            oRs2 = oConn.Execute("select c.Created, c.TreeID from Stands a, Plots b, Trees c, TreesCalc d" & _
                    " where a.Created = b.Stand and b.Created = c.Plot and c.Created = d.Created and c.TreeID = d.TreeID" & _
                    " and a.Property = #" & SqlDate(oRs1.Fields("Property").Value) & "# and Stand = #" & SqlDate(oRs1.Fields("Stand").Value) & "#" & _
                    " order by a.Property, b.Stand, c.Created, c.TreeID;")

            Do While oRs2.EOF = False
                oCmd = New ADODB.Command
                oCmd.ActiveConnection = oConn 'Specify the connection to the Access database
                oCmd.CommandTimeout = iTimeout 'Specify a time of 60 seconds for the command to complete
                oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText
                ' Every tree in the group gets the same group total, so the inner query only needs
                ' the update keys.
                oCmd.CommandText = "update TreesCalc set TotalNo = " & Trim(Str(oRs1.Fields(iSumColumn).Value)) & " where Created = #" & SqlDate(oRs2.Fields("Created").Value) & "# and TreeID = " & oRs2.Fields("TreeID").Value & ";"
                oCmd.Execute()
                oRs2.MoveNext()
            Loop

            oRs2.Close()
            oRs2 = Nothing
            oRs1.MoveNext()
        Loop

        oRs1.Close()
        oRs1 = Nothing

        GC.Collect()

        Return ""

    End Function

#End Region

#Region " TreesCalcTotalNoByClass"

    ''' <summary>
    ''' Works like TotalNo but groups by class within each stand. A tree gets the total of its own
    ''' class, not of the whole stand.
    ''' </summary>
    Function TreesCalcTotalNoByClass() As String

        Dim oRs1 As New ADODB.Recordset
        Dim oRs2 As ADODB.Recordset
        Const iSumColumn = 3

        oRs1.CursorLocation = ADODB.CursorLocationEnum.adUseServer
        oRs1.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
        oRs1.LockType = ADODB.LockTypeEnum.adLockOptimistic

        oRs1 = oConn.Execute("select a.Property, b.Stand, c.ClassID, sum((d.TreeCount * c.Quantity)) from Stands a, Plots b, Trees c, TreesCalc d where a.Created = b.Stand and b.Created = c.Plot and c.Created = d.Created and c.TreeID = d.TreeID group by a.Property, b.Stand, c.ClassID order by a.Property, b.Stand, c.ClassID;")

        Do While oRs1.EOF = False
            oRs2 = New ADODB.Recordset
            oRs2.CursorLocation = ADODB.CursorLocationEnum.adUseServer
            oRs2.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            oRs2.LockType = ADODB.LockTypeEnum.adLockOptimistic

            ' The class filter sits inside the join conditions here, but it selects the same rows
            ' as a filter placed after them.
            oRs2 = oConn.Execute("select c.Created, c.TreeID from Stands a, Plots b, Trees c, TreesCalc d" & _
                    " where a.Created = b.Stand and b.Created = c.Plot and c.ClassID = '" & Replace(oRs1.Fields("ClassID").Value & "", "'", "''") & "'" & _
                    " and c.Created = d.Created and c.TreeID = d.TreeID" & _
                    " and a.Property = #" & SqlDate(oRs1.Fields("Property").Value) & "# and Stand = #" & SqlDate(oRs1.Fields("Stand").Value) & "#" & _
                    " order by a.Property, b.Stand, c.ClassID, c.Created, c.TreeID;")

            Do While oRs2.EOF = False
                oCmd = New ADODB.Command
                oCmd.ActiveConnection = oConn 'Specify the connection to the Access database
                oCmd.CommandTimeout = iTimeout 'Specify a time of 60 seconds for the command to complete
                oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText
                oCmd.CommandText = "update TreesCalc set TotalNoByClass = " & Trim(Str(oRs1.Fields(iSumColumn).Value)) & " where Created = #" & SqlDate(oRs2.Fields("Created").Value) & "# and TreeID = " & oRs2.Fields("TreeID").Value & ";"
                oCmd.Execute()
                oRs2.MoveNext()
            Loop

            oRs2.Close()
            oRs2 = Nothing
            oRs1.MoveNext()
        Loop

        oRs1.Close()
        oRs1 = Nothing

        GC.Collect()

        Return ""

    End Function

#End Region

#Region " TreesCalcTimberTreeVolume"

    ''' <summary>
    ''' Sums Volume over all TreesCalcTimber rows that share Created and TreeID and writes that
    ''' total back to each of those rows. For example, rows with volumes 0.2, 0.3 and 0.5 all get
    ''' TreeVolume 1.0. Only TreesCalcTimber is read and written, not TreesCalc.
    ''' </summary>
    Function TreesCalcTimberTreeVolume() As String

        Dim oRs1 As New ADODB.Recordset

        oRs1.CursorLocation = ADODB.CursorLocationEnum.adUseServer
        oRs1.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
        oRs1.LockType = ADODB.LockTypeEnum.adLockOptimistic

        oRs1 = oConn.Execute("select a.Created, a.TreeID, sum(a.Volume) from TreesCalcTimber a" & _
                " group by a.Created, a.TreeID" & _
                " order by a.Created, a.TreeID;")

        Do While oRs1.EOF = False
            oCmd = New ADODB.Command
            oCmd.ActiveConnection = oConn 'Specify the connection to the Access database
            oCmd.CommandTimeout = iTimeout 'Specify a time of 60 seconds for the command to complete
            oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText
            ' Fields(2) is the unnamed sum column. The update matches every row of the tree, so
            ' all of them share one TreeVolume.
            oCmd.CommandText = "update TreesCalcTimber set TreeVolume = " & Trim(Str(oRs1.Fields(2).Value)) & " where Created = #" & SqlDate(oRs1.Fields("Created").Value) & "# and TreeID = " & oRs1.Fields("TreeID").Value & ";"
            oCmd.Execute()
            oRs1.MoveNext()
        Loop

        oRs1.Close()
        oRs1 = Nothing

        GC.Collect()

        Return ""

    End Function

#End Region

#Region " TreesCalcDelete"

    ''' <summary>
    ''' Empties TreesCalc completely. It returns an empty string on success, or on failure a message
    ''' that holds the numeric label of the failing step.
    ''' </summary>
    Function TreesCalcDelete() As String

100:    On Error GoTo errHandler

110:    oCmd = New ADODB.Command
120:    oCmd.ActiveConnection = oConn 'Specify the connection to the Access database
        oCmd.CommandTimeout = iTimeout 'Specify a time of 60 seconds for the command to complete
        oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText

130:    oCmd.CommandText = "delete from TreesCalc;"
140:    oCmd.Execute()

999:

        Return ""

errHandler:

        ' Err.Erl gives the most recent numeric line label before the error, so 110 to 140 show
        ' whether building or running the command failed.
        Return "Internal Error (" & Err.Erl & "): " & Err.Description

    End Function

#End Region

#Region " TreesCalcTimberDelete"

    ''' <summary>
    ''' Empties TreesCalcTimber in the same way, with the same numbered steps and the same message
    ''' format when it fails.
    ''' </summary>
    Function TreesCalcTimberDelete() As String

100:    On Error GoTo errHandler

110:    oCmd = New ADODB.Command
120:    oCmd.ActiveConnection = oConn 'Specify the connection to the Access database
        oCmd.CommandTimeout = iTimeout 'Specify a time of 60 seconds for the command to complete
        oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText

130:    oCmd.CommandText = "delete from TreesCalcTimber;"
140:    oCmd.Execute()

999:

        Return ""

errHandler:

        ' Errors are returned as text rather than raised, so the caller must check for a non-empty
        ' result to notice a failed delete.
        Return "Internal Error (" & Err.Erl & "): " & Err.Description

    End Function

#End Region

#End Region

End Class
