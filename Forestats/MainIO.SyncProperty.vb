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

#Region "Local variables"

#End Region

#Region "Sync Methods"

  Private Function SyncSqlText(ByVal oValue As Object) As String
    ' Doubles single quotes so the text can sit inside a single-quoted SQL literal. Appending ""
    ' turns Nothing into an empty string.
    Return Replace(oValue & "", "'", "''")
  End Function

  ''' <summary>
  ''' Returns how many insert and update statements ran against either database, or -1 after showing
  ''' an error box.
  ''' </summary>
  Private Function SyncProperty() As Integer
    Dim iCount As Integer
    Dim oRst As ADODB.Recordset
    Dim oRsr As ADODB.Recordset
    Dim oCmdSQLLOcal As ADODB.Command
    Dim oCmdSQLRemote As ADODB.Command

    On Error GoTo errHandler
100: iCount = 0
110: oRst = New ADODB.Recordset
    oRsr = New ADODB.Recordset
    oCmdSQLLOcal = New ADODB.Command
    oCmdSQLRemote = New ADODB.Command

200: oRst = New ADODB.Recordset
    oRst.CursorLocation = CursorLocationEnum.adUseClient
    oRst.CursorType = CursorTypeEnum.adOpenDynamic
    oRst.LockType = LockTypeEnum.adLockOptimistic
    oRst = oConn.Execute("select * from Properties order by Created;")

210: While Not oRst.EOF
220:  oRsr = New ADODB.Recordset
      oRsr.CursorLocation = CursorLocationEnum.adUseClient
      oRsr.CursorType = CursorTypeEnum.adOpenDynamic
      oRsr.LockType = LockTypeEnum.adLockOptimistic
      ' Parcels are matched across the two databases only by their Created value, so two parcels
      ' sharing a Created stamp are treated as one record.
      oRsr = oRemoteConn.Execute("select * from Properties where Created = #" & SqlDate(oRst.Fields("Created").Value) & "#;")
230:  If oRsr.EOF Then
        'insert lokal ke server
        oCmd = New ADODB.Command
        With oCmd
          .ActiveConnection = oRemoteConn
          .CommandTimeout = iTimeout
          .CommandType = ADODB.CommandTypeEnum.adCmdText
          ' Created and LastUpdate are copied unchanged so the new row keeps the key it is matched
          ' on and the stamp it is compared by in later runs.
          .CommandText = "insert into Properties (Description,Section,Township,County,LandOwner,Created,LastUpdate,Range,State,Timber) values ('" _
                  & SyncSqlText(oRst.Fields("Description").Value) & "','" _
                  & SyncSqlText(oRst.Fields("Section").Value) & "','" _
                  & SyncSqlText(oRst.Fields("Township").Value) & "','" _
                  & SyncSqlText(oRst.Fields("County").Value) & "','" _
                  & SyncSqlText(oRst.Fields("LandOwner").Value) & "','" _
                  & oRst.Fields("Created").Value & "','" _
                  & oRst.Fields("LastUpdate").Value & "','" _
                  & SyncSqlText(oRst.Fields("Range").Value) & "','" _
                  & SyncSqlText(oRst.Fields("State").Value) & "'," _
                  & oRst.Fields("Timber").Value & ");"
          .Execute()
        End With
        ' Each written row adds 1, so one parcel copied in either direction counts once.
        iCount = iCount + 1
      Else
240:     If CDate(oRsr.Fields("LastUpdate").Value) < CDate(oRst.Fields("LastUpdate").Value) Then
            'update dari lokal ke server
            oCmd = New ADODB.Command
            ' Runs only when the remote LastUpdate is earlier. When both stamps are equal, neither
            ' update runs and nothing is counted.
            With oCmd
               .ActiveConnection = oRemoteConn
               .CommandTimeout = iTimeout
               .CommandType = ADODB.CommandTypeEnum.adCmdText
               .CommandText = "Update Properties set Description = '" & SyncSqlText(oRst.Fields("Description").Value) _
                        & "', Section = '" & SyncSqlText(oRst.Fields("Section").Value) _
                        & "', Township = '" & SyncSqlText(oRst.Fields("Township").Value) _
                        & "', County = '" & SyncSqlText(oRst.Fields("County").Value) _
                        & "', LandOwner = '" & SyncSqlText(oRst.Fields("LandOwner").Value) _
                        & "', LastUpdate = '" & oRst.Fields("LastUpdate").Value _
                        & "', Range = '" & SyncSqlText(oRst.Fields("Range").Value) _
                        & "', State = '" & SyncSqlText(oRst.Fields("State").Value) _
                        & "', Timber = " & oRst.Fields("Timber").Value _
                        & " where Created = #" & SqlDate(oRst.Fields("Created").Value) & "#;"
               .Execute()

               iCount = iCount + 1
            End With
         End If
250:     If CDate(oRsr.Fields("LastUpdate").Value) > CDate(oRst.Fields("LastUpdate").Value) Then
            'update dari server ke lokal
            oCmd = New ADODB.Command
            ' The remote copy is newer here, so it overwrites the local row with the same Created
            ' value.
            With oCmd
               .ActiveConnection = oConn
               .CommandTimeout = iTimeout
               .CommandType = ADODB.CommandTypeEnum.adCmdText
               .CommandText = "Update Properties set Description = '" & SyncSqlText(oRsr.Fields("Description").Value) _
                        & "', Section = '" & SyncSqlText(oRsr.Fields("Section").Value) _
                        & "', Township = '" & SyncSqlText(oRsr.Fields("Township").Value) _
                        & "', County = '" & SyncSqlText(oRsr.Fields("County").Value) _
                        & "', LandOwner = '" & SyncSqlText(oRsr.Fields("LandOwner").Value) _
                        & "', LastUpdate = '" & oRsr.Fields("LastUpdate").Value _
                        & "', Range = '" & SyncSqlText(oRsr.Fields("Range").Value) _
                        & "', State = '" & SyncSqlText(oRsr.Fields("State").Value) _
                        & "', Timber = " & oRsr.Fields("Timber").Value _
                        & " where Created = #" & SqlDate(oRsr.Fields("Created").Value) & "#;"
               .Execute()

               iCount = iCount + 1
            End With
         End If

      End If

299:  oRsr.Close()
      oRsr = Nothing

      oRst.MoveNext()
    End While

    oRst.Close()
    oRst = Nothing

    'cari yang ada di server tapi ga ada di local
300: oRsr = New ADODB.Recordset
    oRsr.CursorLocation = CursorLocationEnum.adUseClient
    oRsr.CursorType = CursorTypeEnum.adOpenDynamic
    oRsr.LockType = LockTypeEnum.adLockOptimistic
    ' This second pass only inserts. Rows copied to the remote side in the first pass now find a
    ' local match and are skipped, and newer-wins updates were already settled above.
    oRsr = oRemoteConn.Execute("select * from Properties order by Created;")

310: While Not oRsr.EOF
320:  oRst = New ADODB.Recordset
      oRst.CursorLocation = CursorLocationEnum.adUseClient
      oRst.CursorType = CursorTypeEnum.adOpenDynamic
      oRst.LockType = LockTypeEnum.adLockOptimistic
      oRst = oConn.Execute("select * from Properties where Created = #" & SqlDate(oRsr.Fields("Created").Value) & "#;")

330:  If oRst.EOF Then
        'insert dari server ke lokal
        oCmd = New ADODB.Command
        With oCmd
          .ActiveConnection = oConn
          .CommandTimeout = iTimeout
          .CommandType = ADODB.CommandTypeEnum.adCmdText
          .CommandText = "insert into Properties (Description,Section,Township,County,LandOwner,Created,LastUpdate,Range,State,Timber) values ('" _
                   & SyncSqlText(oRsr.Fields("Description").Value) & "','" _
                   & SyncSqlText(oRsr.Fields("Section").Value) & "','" _
                   & SyncSqlText(oRsr.Fields("Township").Value) & "','" _
                   & SyncSqlText(oRsr.Fields("County").Value) & "','" _
                   & SyncSqlText(oRsr.Fields("LandOwner").Value) & "','" _
                   & oRsr.Fields("Created").Value & "','" _
                   & oRsr.Fields("LastUpdate").Value & "','" _
                   & SyncSqlText(oRsr.Fields("Range").Value) & "','" _
                   & SyncSqlText(oRsr.Fields("State").Value) & "'," _
                   & oRsr.Fields("Timber").Value & ");"
          .Execute()

          iCount = iCount + 1

        End With
      End If

399:  oRst.Close()
      oRst = Nothing

      oRsr.MoveNext()
    End While

    oRsr.Close()
    oRsr = Nothing

999: SyncProperty = iCount
    Exit Function
errHandler:
    ' Err.Erl gives the last numbered label passed before the failure, so 230 points at the insert
    ' into the remote table and 320 at the local lookup for a remote parcel.
    MsgBox("Error (" & Str(Err.Erl) & "): " & Err.Description)
    ' Each statement runs on its own with no transaction, so changes made before the error stay in
    ' place and the two databases can be left partly synced.
    SyncProperty = -1
  End Function

#End Region

End Class
