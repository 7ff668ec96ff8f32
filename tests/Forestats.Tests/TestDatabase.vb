Imports System.IO
Imports System.Reflection
Imports Mono.Data.Sqlite


''' <summary>
''' Each test works on a fresh ForeSTats.mdb made from the shipped schema, in a folder of its own.
''' </summary>
Public Module TestDatabase

    ''' <summary>
    ''' Makes a uniquely named temp folder per call, so tests never share a database file, and
    ''' returns that folder's path.
    ''' </summary>
    Public Function Fresh(Optional ByVal bAcceptEULA As Boolean = True) As String
        Dim sFolder As String = Path.Combine(Path.GetTempPath(), "forestats-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(sFolder)
        Build(Path.Combine(sFolder, "ForeSTats.mdb"))
        ' Relative paths now resolve to this folder, so Scalar's default file name reaches the
        ' database just built.
        Environment.CurrentDirectory = sFolder
        ' Accepts the EULA by default and asserts the result reads as a date; pass False to start
        ' from an unaccepted state.
        If bAcceptEULA Then Assert.True(IsDate(New Forestats.MainIO().EULAAccept()))
        Return sFolder
    End Function

    ''' <summary>
    ''' Runs the whole schema script, read from the test output folder, as one command on a new
    ''' SQLite file.
    ''' </summary>
    Public Sub Build(ByVal sFile As String)
        Dim sSchema As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ForeSTats.sql")
        Using oConn As New SqliteConnection("Data Source=" & sFile)
            oConn.Open()
            Using oCmd As SqliteCommand = oConn.CreateCommand()
                oCmd.CommandText = File.ReadAllText(sSchema)
                oCmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Opens a new connection per call and returns the first column of the first row.
    ''' </summary>
    Public Function Scalar(ByVal sSQL As String, Optional ByVal sFile As String = "ForeSTats.mdb") As Object
        Using oConn As New SqliteConnection("Data Source=" & sFile)
            oConn.Open()
            Using oCmd As SqliteCommand = oConn.CreateCommand()
                oCmd.CommandText = sSQL
                Return oCmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Runs a private routine of a form or class, as its event handlers do.
    ''' </summary>
    Public Function CallPrivate(ByVal oTarget As Object, ByVal sName As String, ByVal ParamArray oArgs() As Object) As Object
        ' Looks up the method by name alone, so an overloaded name raises an ambiguity error.
        Return oTarget.GetType().GetMethod(sName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(oTarget, oArgs)
    End Function

    Public Function GetPrivate(ByVal oTarget As Object, ByVal sName As String) As Object
        ' Finds non-public instance fields only.
        Return oTarget.GetType().GetField(sName, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(oTarget)
    End Function

End Module
