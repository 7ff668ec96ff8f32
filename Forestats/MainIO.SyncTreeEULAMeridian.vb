' Keeps the Trees table in step between the local connection oConn and the remote connection
' oRemoteConn, and also records and reads EULA acceptance and builds county and township pick
' lists. SyncTree matches rows on Created plus TreeID and lets the newer LastUpdate win, using
' AppendFieldParameters to copy a row's fields into positional command parameters. All methods
' share the class's oConn, oCmd, oRS and iTimeout. The EULA and list methods call
' EstablishConnection first, while SyncTree uses both connections without opening them itself.
Option Strict Off
Option Explicit On
Imports ADODB
Partial Public Class MainIO
	
	''' <summary>
	''' Returns the number of rows inserted or updated on either side, or -1 after showing a message
	''' box on any error. Example: local rows A and B, remote row A with an older LastUpdate and
	''' remote-only row C gives 1 insert of B and 1 update of A in the first pass, then 1 local
	''' insert of C in the second pass, for a total of 3.
	''' </summary>
	Private Function SyncTree() As Integer
		
		On Error GoTo proc_err
100:
		SyncTree = 0
110:
		Dim rstL As New ADODB.Recordset
		Dim rstR As New ADODB.Recordset
		Dim cmdL As New ADODB.Command
		Dim cmdR As New ADODB.Command
		
200:
		rstL = New ADODB.Recordset
		rstL.CursorLocation = CursorLocationEnum.adUseServer
		rstL.CursorType = CursorTypeEnum.adOpenDynamic
		rstL.LockType = LockTypeEnum.adLockOptimistic
		rstL = oConn.Execute("select * from Trees order by Created, TreeID;")
210:
		' First pass walks every local row and pushes it to the remote side or reconciles it
		' there.
		Do While Not rstL.EOF
220:
			rstR = New ADODB.Recordset
			rstR.CursorLocation = CursorLocationEnum.adUseServer
			rstR.CursorType = CursorTypeEnum.adOpenDynamic
			rstR.LockType = LockTypeEnum.adLockOptimistic
			' Created is wrapped in # delimiters as a date literal after SqlDate formats it, and
			' TreeID is appended unquoted, so it is treated as a number.
			rstR = oRemoteConn.Execute("select * from Trees where Created = #" & SqlDate(rstL.Fields("Created").Value) & _
				"# and TreeID = " & rstL.Fields("TreeID").Value & ";")
230:
			' The row is missing remotely, so it is inserted there; the ? markers are positional,
			' so field names must be listed in the same order as the columns.
			If rstR.EOF Then
				oCmd = New ADODB.Command
				With oCmd
					.ActiveConnection = oRemoteConn
					.CommandTimeout = iTimeout
					.CommandType = ADODB.CommandTypeEnum.adCmdText
					.CommandText = "insert into Trees " & _
					"(SpeciesCode,ClassID,DBH,Length,TenYear,Quantity,TaperFactor,Plot,Created,LastUpdate,TreeID) values " & _
					"(?,?,?,?,?,?,?,?,?,?,?);"
					AppendFieldParameters(oCmd, rstL, "SpeciesCode", "ClassID", "DBH", "Length", "TenYear", _
						"Quantity", "TaperFactor", "Plot", "Created", "LastUpdate", "TreeID")
					.Execute()
				End With
				SyncTree = SyncTree + 1
			Else
240:
				' The comparisons are strict, so at most one of this block and the next one runs;
				' equal LastUpdate values leave the row untouched.
				If CDate(rstR.Fields("LastUpdate").Value) < CDate(rstL.Fields("LastUpdate").Value) Then
					oCmd = New ADODB.Command
					With oCmd
						.ActiveConnection = oRemoteConn
						.CommandTimeout = iTimeout
						.CommandType = ADODB.CommandTypeEnum.adCmdText
						.CommandText = "Update Trees set " & _
							"SpeciesCode = ?, " & _
							"ClassID = ?, " & _
							"DBH = ?, " & _
							"Length = ?, " & _
							"TenYear = ?, " & _
							"Quantity = ?, " & _
							"TaperFactor = ?, " & _
							"Plot = ?, " & _
							"LastUpdate = ? " & _
							"where Created = ? and TreeID = ?;"
						' LastUpdate comes before Created and TreeID here because parameter order
						' must follow the SET clause and then the WHERE clause.
						AppendFieldParameters(oCmd, rstL, "SpeciesCode", "ClassID", "DBH", "Length", "TenYear", _
							"Quantity", "TaperFactor", "Plot", "LastUpdate", "Created", "TreeID")
						.Execute()
					End With
					SyncTree = SyncTree + 1
				End If
250:
				' The remote copy is newer, so its values, taken from rstR, overwrite the local
				' row.
				If CDate(rstR.Fields("LastUpdate").Value) > CDate(rstL.Fields("LastUpdate").Value) Then
					oCmd = New ADODB.Command
					With oCmd
						.ActiveConnection = oConn
						.CommandTimeout = iTimeout
						.CommandType = ADODB.CommandTypeEnum.adCmdText
						.CommandText = "Update Trees set " & _
							"SpeciesCode = ?, " & _
							"ClassID = ?, " & _
							"DBH = ?, " & _
							"Length = ?, " & _
							"TenYear = ?, " & _
							"Quantity = ?, " & _
							"TaperFactor = ?, " & _
							"Plot = ?, " & _
							"LastUpdate = ? " & _
							"where Created = ? and TreeID = ?;"
						AppendFieldParameters(oCmd, rstR, "SpeciesCode", "ClassID", "DBH", "Length", "TenYear", _
							"Quantity", "TaperFactor", "Plot", "LastUpdate", "Created", "TreeID")
						.Execute()
					End With
					SyncTree = SyncTree + 1
				End If
			End If
299:
			rstR.Close()
			rstR = Nothing
			rstL.MoveNext()
		Loop
		rstL.Close()
		rstL = Nothing
300:
		' Second pass only inserts rows that exist remotely but not locally. Rows present on both
		' sides were already reconciled, and rows just copied remotely in the first pass are found
		' locally, so none is counted twice.
		rstR = New ADODB.Recordset
		rstR.CursorLocation = CursorLocationEnum.adUseServer
		rstR.CursorType = CursorTypeEnum.adOpenDynamic
		rstR.LockType = LockTypeEnum.adLockOptimistic
		rstR = oRemoteConn.Execute("select * from Trees order by Created, TreeID;")
310:
		Do While Not rstR.EOF
320:
			rstL = New ADODB.Recordset
			rstL.CursorLocation = CursorLocationEnum.adUseServer
			rstL.CursorType = CursorTypeEnum.adOpenDynamic
			rstL.LockType = LockTypeEnum.adLockOptimistic
			rstL = oConn.Execute("select * from Trees where Created = #" & SqlDate(rstR.Fields("Created").Value) & _
				"# and TreeID = " & rstR.Fields("TreeID").Value & ";")
330:
			If rstL.EOF Then
				oCmd = New ADODB.Command
				With oCmd
					.ActiveConnection = oConn
					.CommandTimeout = iTimeout
					.CommandType = ADODB.CommandTypeEnum.adCmdText
					.CommandText = "insert into Trees " & _
					"(SpeciesCode,ClassID,DBH,Length,TenYear,Quantity,TaperFactor,Plot,Created,LastUpdate,TreeID) values " & _
					"(?,?,?,?,?,?,?,?,?,?,?);"
					AppendFieldParameters(oCmd, rstR, "SpeciesCode", "ClassID", "DBH", "Length", "TenYear", _
						"Quantity", "TaperFactor", "Plot", "Created", "LastUpdate", "TreeID")
					.Execute()
				End With
				SyncTree = SyncTree + 1
			End If
399:
			rstL.Close()
			rstL = Nothing
			rstR.MoveNext()
		Loop
		rstR.Close()
		rstR = Nothing
999:
		Exit Function
' Err.Erl gives the last numbered label reached, for example 230 for a failure in the remote
' insert. Rows written before the error are not undone here.
proc_err: 
		MsgBox("Error (" & Str(Err.Erl) & "): " & Err.Description)
		SyncTree = -1
	End Function
	
	''' <summary>
	''' Adds one input parameter per named field, taking the field's name, type, defined size and
	''' current value from the recordset's current row. The names' order becomes the parameter
	''' order, and parameters are appended after any the command already holds.
	''' </summary>
	Private Sub AppendFieldParameters(ByVal cmd As ADODB.Command, ByVal rst As ADODB.Recordset, ByVal ParamArray sFields() As String)
		Dim sField As String
		Dim fld As ADODB.Field
		Dim prm As ADODB.Parameter
		For Each sField In sFields
			fld = rst.Fields(sField)
			prm = cmd.CreateParameter(fld.Name, fld.Type, ParameterDirectionEnum.adParamInput, fld.DefinedSize, fld.Value)
			' CreateParameter has no arguments for precision and scale, so they are copied
			' separately for numeric and decimal fields.
			If fld.Type = DataTypeEnum.adNumeric Or fld.Type = DataTypeEnum.adDecimal Then
				prm.Precision = fld.Precision
				prm.NumericScale = fld.NumericScale
			End If
			cmd.Parameters.Append(prm)
		Next
	End Sub
	
	''' <summary>
	''' Returns the first Accepted value in the EULA table that parses as a date, scanning in order
	''' of the first column. If there is no connection or no valid date, it returns 1 January 1900
	''' as the "not accepted" value.
	''' </summary>
	Public Function EULAAccepted() As System.DateTime
		EULAAccepted = New Date(1900, 1, 1, 0, 0, 0, 0)
		If Not EstablishConnection() Then
			Exit Function
		End If
		oRS = New ADODB.Recordset
		oRS.CursorLocation = CursorLocationEnum.adUseServer
		oRS.CursorType = CursorTypeEnum.adOpenDynamic
		oRS.LockType = LockTypeEnum.adLockOptimistic
		oRS = oConn.Execute("select * from EULA order by 1;")
		If Not oRS.EOF Then
			oRS.MoveFirst()
			Do While Not oRS.EOF
				If IsDate(oRS.Fields("Accepted").Value) Then
					EULAAccepted = CDate(oRS.Fields("Accepted").Value)
					Exit Do
				End If
				oRS.MoveNext()
			Loop
		End If
		oRS.Close()
		
	End Function
	''' <summary>
	''' Returns the acceptance time as text on success, or an error message beginning "Error during
	''' save" or "Internal Error" on failure.
	''' </summary>
	Public Function EULAAccept() As String
		On Error GoTo proc_err
100:
		Dim dtAccept As Date
		
		EULAAccept = ""
110:
		If Not EstablishConnection() Then
			EULAAccept = "Error during save: Connection could not be established"
			Exit Function
		End If
200:
		oCmd = New ADODB.Command
		With oCmd
			.ActiveConnection = oConn
			.CommandTimeout = iTimeout
			.CommandType = ADODB.CommandTypeEnum.adCmdText
		End With
210:
		dtAccept = Now
		' The date is concatenated as text in the current culture's format and quoted, so the
		' database must parse that format.
		oCmd.CommandText = "insert into EULA (Accepted) values ('" _
			 & dtAccept & "');"
		' The result is set before Execute; if Execute fails, proc_err replaces it with the error
		' text.
		EULAAccept = dtAccept.ToString
440:
		oCmd.Execute()
999:
		Exit Function
proc_err: 
		EULAAccept = "Internal Error (" & Err.Erl & "): " & Err.Description
	End Function
	''' <summary>
	''' Merges distinct counties for a state from PrincipalMeridian and Properties into a SortedList
	''' whose key and value are both the county name, so output order comes from the list, not the
	''' SQL ORDER BY. It returns an empty list when no connection can be made.
	''' </summary>
	Public Function PrincipalMeridianCountyList(ByVal sState As String) As SortedList
		Dim slOut As New SortedList
		Dim sSQL As String
		
		If Not EstablishConnection() Then
			GoTo proc_exit
		End If
		
		' Doubling apostrophes keeps a value such as St. Mary's inside the quoted SQL literal.
		sSQL = "select distinct County from PrincipalMeridian where State = '" & Replace(sState, "'", "''") & "' order by County"
		oRS = New ADODB.Recordset
		oRS.CursorLocation = CursorLocationEnum.adUseServer
		oRS.CursorType = CursorTypeEnum.adOpenDynamic
		oRS.LockType = LockTypeEnum.adLockOptimistic
		oRS = oConn.Execute(sSQL)
		Do While Not oRS.EOF
			slOut.Add(oRS.Fields("County").Value, oRS.Fields("County").Value)
			oRS.MoveNext()
		Loop
		oRS.Close()
		
		sSQL = "select distinct County from Properties where State = '" & Replace(sState, "'", "''") & "' order by County"
		oRS = New ADODB.Recordset
		oRS.CursorLocation = CursorLocationEnum.adUseServer
		oRS.CursorType = CursorTypeEnum.adOpenDynamic
		oRS.LockType = LockTypeEnum.adLockOptimistic
		oRS = oConn.Execute(sSQL)
		Do While Not oRS.EOF
			' SortedList.Add throws on a duplicate key, so counties already taken from
			' PrincipalMeridian are skipped. The first loop relies on DISTINCT instead.
			If Not slOut.ContainsKey(oRS.Fields("County").Value) Then
				slOut.Add(oRS.Fields("County").Value, oRS.Fields("County").Value)
			End If
			oRS.MoveNext()
		Loop
		oRS.Close()
		
proc_exit: 
		PrincipalMeridianCountyList = slOut
	End Function
	
	''' <summary>
	''' Works the same way as the county list, but for townships within one state and county, again
	''' merging PrincipalMeridian first and then Properties.
	''' </summary>
	Public Function PrincipalMeridianTownshipList(ByVal sState As String, ByVal sCounty As String) As SortedList
		Dim slOut As New SortedList
		Dim sSQL As String
		
		If Not EstablishConnection() Then
			GoTo proc_exit
		End If
		
		sSQL = "select distinct Township from PrincipalMeridian where State = '" & Replace(sState, "'", "''") & "' and County = '" & Replace(sCounty, "'", "''") & "' order by Township"
		oRS = New ADODB.Recordset
		oRS.CursorLocation = CursorLocationEnum.adUseServer
		oRS.CursorType = CursorTypeEnum.adOpenDynamic
		oRS.LockType = LockTypeEnum.adLockOptimistic
		oRS = oConn.Execute(sSQL)
		Do While Not oRS.EOF
			slOut.Add(oRS.Fields("Township").Value, oRS.Fields("Township").Value)
			oRS.MoveNext()
		Loop
		oRS.Close()
		
		sSQL = "select distinct Township from Properties where State = '" & Replace(sState, "'", "''") & "' and County = '" & Replace(sCounty, "'", "''") & "' order by Township"
		oRS = New ADODB.Recordset
		oRS.CursorLocation = CursorLocationEnum.adUseServer
		oRS.CursorType = CursorTypeEnum.adOpenDynamic
		oRS.LockType = LockTypeEnum.adLockOptimistic
		oRS = oConn.Execute(sSQL)
		Do While Not oRS.EOF
			If Not slOut.ContainsKey(oRS.Fields("Township").Value) Then
				slOut.Add(oRS.Fields("Township").Value, oRS.Fields("Township").Value)
			End If
			oRS.MoveNext()
		Loop
		oRS.Close()
		
proc_exit: 
		PrincipalMeridianTownshipList = slOut
	End Function
	
End Class
