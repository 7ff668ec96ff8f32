' Stand-in for DAO's DBEngine (the Access database engine), which can't be had here. It compacts
' the SQLite file that stands in for the Access database with SQLite's VACUUM INTO and, as DAO
' does, fails where the destination exists or the source can't be opened. The password argument
' is accepted as given.
Imports System.IO
Imports Mono.Data.Sqlite

Namespace DAO

    Public Class DBEngine

        Public Sub CompactDatabase(ByVal SrcName As String, ByVal DstName As String, Optional ByVal DstLocale As Object = Nothing, Optional ByVal Options As Object = Nothing, Optional ByVal SrcLocale As Object = Nothing)
            If Not File.Exists(SrcName) Then Throw New FileNotFoundException("Could not find file '" & SrcName & "'.", SrcName)
            If File.Exists(DstName) Then Throw New IOException("Database already exists.")
            Using oConn As New SqliteConnection("Data Source=" & SrcName)
                oConn.Open()
                Using oCmd As SqliteCommand = oConn.CreateCommand()
                    oCmd.CommandText = "VACUUM INTO ?;"
                    oCmd.Parameters.Add(New SqliteParameter With {.Value = Path.GetFullPath(DstName)})
                    oCmd.ExecuteNonQuery()
                End Using
            End Using
        End Sub

    End Class

End Namespace
