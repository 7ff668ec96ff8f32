' Runs a two-way sync of the Properties table between the local connection oConn and the remote
' connection oRemoteConn, pairing rows by their Created value. The first pass walks every local
' row: a row with no remote match is inserted on the server, and a matched row is copied whichever
' way its LastUpdate is newer. The second pass walks every remote row and inserts locally any row
' still missing there. It relies on the shared oConn, oRemoteConn, oCmd and iTimeout plus the
' SqlText and SqlDate helpers, and returns how many statements it ran, or -1 after an error.
Option Strict Off
Option Explicit On 


Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports ADODB
Imports System.Runtime.Serialization.Formatters.Soap.SoapFormatter
Imports System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared


Partial Public Class MainIO

#Region "Sync Methods"

  ''' <summary>
  ''' The count covers inserts and updates in both directions, so 0 means the tables already agreed
  ''' on every Created and LastUpdate.
  ''' </summary>
  Private Function SyncProperty() As Integer
    Dim iCount As Integer
    Dim rsLocal As ADODB.Recordset
    Dim rsRemote As ADODB.Recordset
    Dim oCmdSQLLOcal As ADODB.Command
    Dim oCmdSQLRemote As ADODB.Command

    ' Numbered labels let Err.Erl in the handler report the last label passed, which shows the
    ' phase that failed, e.g. 240 for the local-to-server update.
    On Error GoTo errHandler
100: iCount = 0
110: rsLocal = New ADODB.Recordset
    rsRemote = New ADODB.Recordset
    oCmdSQLLOcal = New ADODB.Command
    oCmdSQLRemote = New ADODB.Command

200: rsLocal = New ADODB.Recordset
    rsLocal.CursorLocation = CursorLocationEnum.adUseClient
    rsLocal.CursorType = CursorTypeEnum.adOpenDynamic
    rsLocal.LockType = LockTypeEnum.adLockOptimistic
    ' Created acts as the key joining rows across the two databases, since no other column is used
    ' for matching.
    rsLocal = oConn.Execute("select * from Properties order by Created;")

210: While Not rsLocal.EOF
220:  rsRemote = New ADODB.Recordset
      rsRemote.CursorLocation = CursorLocationEnum.adUseClient
      rsRemote.CursorType = CursorTypeEnum.adOpenDynamic
      rsRemote.LockType = LockTypeEnum.adLockOptimistic
      ' SqlDate output is wrapped in # delimiters to form a date literal; if several remote rows
      ' share this Created, only the first is compared below.
      rsRemote = oRemoteConn.Execute("select * from Properties where Created = #" & SqlDate(rsLocal.Fields("Created").Value) & "#;")
230:  If rsRemote.EOF Then
        'insert lokal ke server
        oCmd = New ADODB.Command
        With oCmd
          .ActiveConnection = oRemoteConn
          .CommandTimeout = iTimeout
          .CommandType = ADODB.CommandTypeEnum.adCmdText
          ' Created and LastUpdate go in as quoted raw values rather than through SqlDate, and
          ' Timber is left unquoted as a number.
          .CommandText = "insert into Properties (Description,Section,Township,County,LandOwner,Created,LastUpdate,Range,State,Timber) values ('" _
                  & SqlText(rsLocal.Fields("Description").Value) & "','" _
                  & SqlText(rsLocal.Fields("Section").Value) & "','" _
                  & SqlText(rsLocal.Fields("Township").Value) & "','" _
                  & SqlText(rsLocal.Fields("County").Value) & "','" _
                  & SqlText(rsLocal.Fields("LandOwner").Value) & "','" _
                  & rsLocal.Fields("Created").Value & "','" _
                  & rsLocal.Fields("LastUpdate").Value & "','" _
                  & SqlText(rsLocal.Fields("Range").Value) & "','" _
                  & SqlText(rsLocal.Fields("State").Value) & "'," _
                  & rsLocal.Fields("Timber").Value & ");"
          .Execute()
        End With
        ' Counted once per inserted row.
        iCount = iCount + 1
      Else
240:     If CDate(rsRemote.Fields("LastUpdate").Value) < CDate(rsLocal.Fields("LastUpdate").Value) Then
            'update dari lokal ke server
            oCmd = New ADODB.Command
            ' Reached when the server copy is older; every column except Created is overwritten,
            ' so the key used for matching stays the same.
            With oCmd
               .ActiveConnection = oRemoteConn
               .CommandTimeout = iTimeout
               .CommandType = ADODB.CommandTypeEnum.adCmdText
               .CommandText = "Update Properties set Description = '" & SqlText(rsLocal.Fields("Description").Value) _
                        & "', Section = '" & SqlText(rsLocal.Fields("Section").Value) _
                        & "', Township = '" & SqlText(rsLocal.Fields("Township").Value) _
                        & "', County = '" & SqlText(rsLocal.Fields("County").Value) _
                        & "', LandOwner = '" & SqlText(rsLocal.Fields("LandOwner").Value) _
                        & "', LastUpdate = '" & rsLocal.Fields("LastUpdate").Value _
                        & "', Range = '" & SqlText(rsLocal.Fields("Range").Value) _
                        & "', State = '" & SqlText(rsLocal.Fields("State").Value) _
                        & "', Timber = " & rsLocal.Fields("Timber").Value _
                        & " where Created = #" & SqlDate(rsLocal.Fields("Created").Value) & "#;"
               ' Equal LastUpdate values skip both updates and leave the count unchanged, e.g.
               ' both at the same time means nothing is written.
               .Execute()

               iCount = iCount + 1
            End With
         End If
250:     If CDate(rsRemote.Fields("LastUpdate").Value) > CDate(rsLocal.Fields("LastUpdate").Value) Then
            'update dari server ke lokal
            oCmd = New ADODB.Command
            ' Reached when the server copy is newer, so the same column set flows from remote to
            ' local instead.
            With oCmd
               .ActiveConnection = oConn
               .CommandTimeout = iTimeout
               .CommandType = ADODB.CommandTypeEnum.adCmdText
               .CommandText = "Update Properties set Description = '" & SqlText(rsRemote.Fields("Description").Value) _
                        & "', Section = '" & SqlText(rsRemote.Fields("Section").Value) _
                        & "', Township = '" & SqlText(rsRemote.Fields("Township").Value) _
                        & "', County = '" & SqlText(rsRemote.Fields("County").Value) _
                        & "', LandOwner = '" & SqlText(rsRemote.Fields("LandOwner").Value) _
                        & "', LastUpdate = '" & rsRemote.Fields("LastUpdate").Value _
                        & "', Range = '" & SqlText(rsRemote.Fields("Range").Value) _
                        & "', State = '" & SqlText(rsRemote.Fields("State").Value) _
                        & "', Timber = " & rsRemote.Fields("Timber").Value _
                        & " where Created = #" & SqlDate(rsRemote.Fields("Created").Value) & "#;"
               .Execute()

               iCount = iCount + 1
            End With
         End If

      End If

299:  rsRemote.Close()
      ' Each inner lookup gets a fresh recordset, so the previous one is closed before the next
      ' local row.
      rsRemote = Nothing

      rsLocal.MoveNext()
    End While

    rsLocal.Close()
    rsLocal = Nothing

    'cari yang ada di server tapi ga ada di local
300: rsRemote = New ADODB.Recordset
    rsRemote.CursorLocation = CursorLocationEnum.adUseClient
    rsRemote.CursorType = CursorTypeEnum.adOpenDynamic
    rsRemote.LockType = LockTypeEnum.adLockOptimistic
    ' Rows matched or just inserted by the first pass now exist locally, so this pass can only
    ' insert rows that exist on the server alone.
    rsRemote = oRemoteConn.Execute("select * from Properties order by Created;")

310: While Not rsRemote.EOF
320:  rsLocal = New ADODB.Recordset
      rsLocal.CursorLocation = CursorLocationEnum.adUseClient
      rsLocal.CursorType = CursorTypeEnum.adOpenDynamic
      rsLocal.LockType = LockTypeEnum.adLockOptimistic
      ' Same Created lookup as the first pass, run against the local connection.
      rsLocal = oConn.Execute("select * from Properties where Created = #" & SqlDate(rsRemote.Fields("Created").Value) & "#;")

330:  If rsLocal.EOF Then
        'insert dari server ke lokal
        oCmd = New ADODB.Command
        With oCmd
          .ActiveConnection = oConn
          .CommandTimeout = iTimeout
          .CommandType = ADODB.CommandTypeEnum.adCmdText
          ' Mirrors the server insert above, copying the remote row's ten columns into the local
          ' table.
          .CommandText = "insert into Properties (Description,Section,Township,County,LandOwner,Created,LastUpdate,Range,State,Timber) values ('" _
                   & SqlText(rsRemote.Fields("Description").Value) & "','" _
                   & SqlText(rsRemote.Fields("Section").Value) & "','" _
                   & SqlText(rsRemote.Fields("Township").Value) & "','" _
                   & SqlText(rsRemote.Fields("County").Value) & "','" _
                   & SqlText(rsRemote.Fields("LandOwner").Value) & "','" _
                   & rsRemote.Fields("Created").Value & "','" _
                   & rsRemote.Fields("LastUpdate").Value & "','" _
                   & SqlText(rsRemote.Fields("Range").Value) & "','" _
                   & SqlText(rsRemote.Fields("State").Value) & "'," _
                   & rsRemote.Fields("Timber").Value & ");"
          .Execute()

          iCount = iCount + 1

        End With
      End If

399:  rsLocal.Close()
      rsLocal = Nothing

      rsRemote.MoveNext()
    End While

    rsRemote.Close()
    ' Both recordsets are closed and released before the count is returned.
    rsRemote = Nothing

999: SyncProperty = iCount
    ' Exit Function keeps a successful run from falling into the error handler.
    Exit Function
errHandler:
    MsgBox("Error (" & Str(Err.Erl) & "): " & Err.Description)
    ' -1 lets callers tell a failure apart from a valid count, which is never negative.
    SyncProperty = -1
  End Function

#End Region

End Class
