' Stand-in for ADODB (ADO through the Microsoft Access ODBC driver), which can't be had here.
' It runs the program's SQL on an SQLite file through Mono.Data.Sqlite: Access date literals
' (#...#, read month first as Access does, and in the current culture's format only where that gives
' no date) and quoted date strings in the current culture's format become stored dates, kept to whole
' seconds; names that begin with a digit are quoted; ? markers are filled in order. A Recordset
' holds all its rows, as a client cursor does. Only the members the program calls are here.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace ADODB

    Public Enum ObjectStateEnum
        adStateClosed = 0
        adStateOpen = 1
    End Enum

    Public Enum CursorLocationEnum
        adUseServer = 2
        adUseClient = 3
    End Enum

    Public Enum CursorTypeEnum
        adOpenDynamic = 2
    End Enum

    Public Enum LockTypeEnum
        adLockOptimistic = 3
    End Enum

    Public Enum CommandTypeEnum
        adCmdText = 1
    End Enum

    Public Enum ParameterDirectionEnum
        adParamInput = 1
    End Enum

    Public Enum DataTypeEnum
        adInteger = 3
        adDouble = 5
        adDate = 7
        adBoolean = 11
        adDecimal = 14
        adNumeric = 131
        adVarChar = 200
        adVarWChar = 202
    End Enum

    Public Class Connection
        ''' <summary>
        ''' Both timeouts are stored but never read here, so no open or command ever times out,
        ''' unlike ADO, which stops waiting after the given number of seconds.
        ''' </summary>
        Public CommandTimeout As Integer
        Public ConnectionTimeout As Integer
        Private oSqlite As SqliteConnection
        Private oTransaction As SqliteTransaction

        Public ReadOnly Property State() As ObjectStateEnum
            Get
                If oSqlite Is Nothing Then Return ObjectStateEnum.adStateClosed
                Return ObjectStateEnum.adStateOpen
            End Get
        End Property

        ' The file is the part after DBQ=; the password is accepted and not checked.
        Public Sub Open(ByVal ConnectionString As String, Optional ByVal UserID As String = "", Optional ByVal Password As String = "", Optional ByVal Options As Integer = -1)
            Dim m As Match = Regex.Match(ConnectionString, "DBQ=([^;]*)", RegexOptions.IgnoreCase)
            If Not m.Success Then Throw New ArgumentException("No DBQ in the connection string")
            Dim sFile As String = m.Groups(1).Value.Trim()
            If Path.DirectorySeparatorChar = "/"c Then sFile = sFile.Replace("\", "/")
            If Not File.Exists(sFile) Then Throw New FileNotFoundException("Could not find file '" & sFile & "'.", sFile)
            Dim oNew As New SqliteConnection("Data Source=" & sFile)
            oNew.Open()
            oSqlite = oNew
        End Sub

        Public Sub Close()
            If oSqlite Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            oSqlite.Close()
            oSqlite = Nothing
        End Sub

        Public Sub BeginTrans()
            oTransaction = oSqlite.BeginTransaction()
        End Sub

        Public Sub CommitTrans()
            oTransaction.Commit()
            oTransaction = Nothing
        End Sub

        Public Sub RollbackTrans()
            oTransaction.Rollback()
            oTransaction = Nothing
        End Sub

        ''' <summary>
        ''' RecordsAffected is never set and Options is ignored, whereas ADO returns through
        ''' RecordsAffected the number of records the statement changed.
        ''' </summary>
        Public Function Execute(ByVal CommandText As String, Optional ByRef RecordsAffected As Object = Nothing, Optional ByVal Options As Integer = -1) As Recordset
            Return Run(CommandText, New List(Of Object))
        End Function

        Friend Function Run(ByVal sSQL As String, ByVal oValues As List(Of Object)) As Recordset
            If oSqlite Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            Using oCmd As SqliteCommand = oSqlite.CreateCommand()
                oCmd.CommandText = Translate(sSQL)
                oCmd.Transaction = oTransaction
                For Each oValue As Object In oValues
                    oCmd.Parameters.Add(New SqliteParameter With {.Value = StoredValue(oValue)})
                Next
                Using oReader As SqliteDataReader = oCmd.ExecuteReader()
                    Return New Recordset(oReader)
                End Using
            End Using
        End Function

        ' Rewrites the parts of Access SQL that SQLite reads otherwise; string literals are kept, but
        ' one holding a date in the current culture's format becomes a stored date.
        Friend Shared Function Translate(ByVal sSQL As String) As String
            Dim sb As New StringBuilder
            Dim iPos As Integer = 0
            For Each m As Match In Regex.Matches(sSQL, "'(?:[^']|'')*'")
                sb.Append(TranslateCode(sSQL.Substring(iPos, m.Index - iPos)))
                Dim dtValue As Date
                If TryCultureDate(m.Value.Substring(1, m.Length - 2).Replace("''", "'"), True, dtValue) Then
                    sb.Append("'" & StoredDate(dtValue) & "'")
                Else
                    sb.Append(m.Value)
                End If
                iPos = m.Index + m.Length
            Next
            sb.Append(TranslateCode(sSQL.Substring(iPos)))
            Return sb.ToString()
        End Function

        Private Shared Function TranslateCode(ByVal sCode As String) As String
            sCode = Regex.Replace(sCode, "#([^#]*)#", AddressOf DateLiteral)
            Return Regex.Replace(sCode, "(?<![\w.""])(?![0-9]+[eE][-+]?[0-9])([0-9]+[A-Za-z_]\w*)", """$1""")
        End Function

        Private Shared Function DateLiteral(ByVal m As Match) As String
            Dim dtValue As Date
            If DateTime.TryParse(m.Groups(1).Value, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, dtValue) Then Return "'" & StoredDate(dtValue) & "'"
            If Not TryCultureDate(m.Groups(1).Value, False, dtValue) Then Throw New FormatException("Syntax error in date in query expression '" & m.Value & "'.")
            Return "'" & StoredDate(dtValue) & "'"
        End Function

        Private Shared ReadOnly sFormats As String() = {"G", "g", "d", "T", "t", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd"}

        Private Shared Function TryCultureDate(ByVal sText As String, ByVal bExact As Boolean, ByRef dtValue As Date) As Boolean
            sText = sText.Trim()
            If sText.Length = 0 Then Return False
            If DateTime.TryParseExact(sText, sFormats, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, dtValue) Then Return True
            Return Not bExact AndAlso DateTime.TryParse(sText, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, dtValue)
        End Function

        Friend Shared Function StoredDate(ByVal dtValue As Date) As String
            Return dtValue.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        End Function

        Friend Shared Function StoredValue(ByVal oValue As Object) As Object
            If oValue Is Nothing OrElse IsDBNull(oValue) Then Return DBNull.Value
            If TypeOf oValue Is Date Then Return StoredDate(CDate(oValue))
            If TypeOf oValue Is Boolean Then Return If(CBool(oValue), 1L, 0L)
            If TypeOf oValue Is Decimal OrElse TypeOf oValue Is Single Then Return CDbl(oValue)
            Return oValue
        End Function
    End Class

    Public Class Command
        Public ActiveConnection As Connection
        Public CommandText As String = ""
        Public CommandTimeout As Integer
        ''' <summary>
        ''' CommandType is never consulted, so CommandText always runs as SQL text, unlike ADO,
        ''' which reads it as the command type says.
        ''' </summary>
        Public CommandType As CommandTypeEnum = CommandTypeEnum.adCmdText
        Private ReadOnly oParameters As New Parameters

        Public ReadOnly Property Parameters() As Parameters
            Get
                Return oParameters
            End Get
        End Property

        ''' <summary>
        ''' Direction and Size are dropped and only Name, Type and Value are kept, whereas an ADO
        ''' Parameter keeps all five.
        ''' </summary>
        Public Function CreateParameter(Optional ByVal Name As String = "", Optional ByVal Type As DataTypeEnum = DataTypeEnum.adVarWChar, Optional ByVal Direction As ParameterDirectionEnum = ParameterDirectionEnum.adParamInput, Optional ByVal Size As Integer = 0, Optional ByVal Value As Object = Nothing) As Parameter
            Return New Parameter With {.Name = Name, .Type = Type, .Value = Value}
        End Function

        ' An array given here fills the ? markers in order, in place of the appended parameters.
        Public Function Execute(Optional ByRef RecordsAffected As Object = Nothing, Optional ByVal Parameters As Object = Nothing, Optional ByVal Options As Integer = -1) As Recordset
            Dim oValues As New List(Of Object)
            If Parameters Is Nothing Then
                For Each oParam As Parameter In oParameters.Items
                    oValues.Add(oParam.Value)
                Next
            Else
                oValues.AddRange(CType(Parameters, Object()))
            End If
            Return ActiveConnection.Run(CommandText, oValues)
        End Function
    End Class

    Public Class Parameters
        Friend ReadOnly Items As New List(Of Parameter)

        Public Sub Append(ByVal Object1 As Parameter)
            Items.Add(Object1)
        End Sub
    End Class

    Public Class Parameter
        Public Name As String
        Public Type As DataTypeEnum
        Public Value As Object
        Public Precision As Byte
        Public NumericScale As Byte
    End Class

    Public Class Recordset
        Public CursorLocation As CursorLocationEnum = CursorLocationEnum.adUseServer
        Public CursorType As CursorTypeEnum
        Public LockType As LockTypeEnum
        Private ReadOnly oRows As New List(Of Object())
        Private oFields As Fields
        Private iRow As Integer
        Private eState As ObjectStateEnum = ObjectStateEnum.adStateClosed

        Public Sub New()
        End Sub

        Friend Sub New(ByVal oReader As SqliteDataReader)
            If oReader.FieldCount = 0 Then Exit Sub
            Dim sTypes(oReader.FieldCount - 1) As String
            For i As Integer = 0 To oReader.FieldCount - 1
                sTypes(i) = oReader.GetDataTypeName(i)
            Next
            Do While oReader.Read()
                Dim oValues(oReader.FieldCount - 1) As Object
                For i As Integer = 0 To oReader.FieldCount - 1
                    oValues(i) = FieldValue(oReader, i, sTypes(i))
                Next
                oRows.Add(oValues)
            Loop
            oFields = New Fields
            For i As Integer = 0 To oReader.FieldCount - 1
                oFields.Add(New Field(Me, i, oReader.GetName(i), sTypes(i)))
            Next
            eState = ObjectStateEnum.adStateOpen
        End Sub

        ' Values come back as the Access column types give them: Date, Boolean, Integer, Double,
        ' String or DBNull; a date that max() and the like return as text is a Date too.
        Private Shared Function FieldValue(ByVal oReader As SqliteDataReader, ByVal i As Integer, ByVal sType As String) As Object
            If oReader.IsDBNull(i) Then Return DBNull.Value
            Dim oValue As Object
            Try
                oValue = oReader.GetValue(i)
            Catch ex As FormatException
                oValue = oReader.GetString(i)
            End Try
            If TypeOf oValue Is Long AndAlso CLng(oValue) >= Integer.MinValue AndAlso CLng(oValue) <= Integer.MaxValue Then
                If sType.ToUpperInvariant() = "BIT" Then Return CLng(oValue) <> 0
                Return CInt(oValue)
            End If
            If TypeOf oValue Is String AndAlso Regex.IsMatch(CStr(oValue), "^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d$") Then
                Return DateTime.ParseExact(CStr(oValue), "yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            End If
            If TypeOf oValue Is Decimal OrElse TypeOf oValue Is Single Then Return CDbl(oValue)
            Return oValue
        End Function

        Public ReadOnly Property State() As ObjectStateEnum
            Get
                Return eState
            End Get
        End Property

        Public ReadOnly Property EOF() As Boolean
            Get
                Return iRow >= oRows.Count
            End Get
        End Property

        Public ReadOnly Property RecordCount() As Integer
            Get
                ' This counts every row held, even for a recordset from Connection.Execute, where
                ' ADO's default forward-only server cursor reports -1.
                Return oRows.Count
            End Get
        End Property

        Public ReadOnly Property Fields() As Fields
            Get
                Return oFields
            End Get
        End Property

        Friend Function CurrentValue(ByVal iColumn As Integer) As Object
            If EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            Return oRows(iRow)(iColumn)
        End Function

        Friend Function Rows() As List(Of Object())
            Return oRows
        End Function

        Public Sub MoveFirst()
            If oRows.Count = 0 Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            iRow = 0
        End Sub

        Public Sub MoveNext()
            If EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            iRow += 1
        End Sub

        ''' <summary>
        ''' Only the state changes, so rows, EOF and Fields still answer after Close, where ADO
        ''' raises an error on any use of a closed recordset.
        ''' </summary>
        Public Sub Close()
            eState = ObjectStateEnum.adStateClosed
        End Sub
    End Class

    Public Class Fields
        Private ReadOnly oItems As New List(Of Field)

        Friend Sub Add(ByVal oField As Field)
            oItems.Add(oField)
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                If TypeOf Index Is String Then
                    For Each oField As Field In oItems
                        If String.Compare(oField.Name, CStr(Index), StringComparison.OrdinalIgnoreCase) = 0 Then Return oField
                    Next
                    Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal.")
                End If
                Return oItems(CInt(Index))
            End Get
        End Property
    End Class

    Public Class Field
        Private ReadOnly oRecordset As Recordset
        Private ReadOnly iColumn As Integer
        Private ReadOnly sName As String
        Private ReadOnly sDeclared As String

        Friend Sub New(ByVal oOwner As Recordset, ByVal iIndex As Integer, ByVal sFieldName As String, ByVal sDeclaredType As String)
            oRecordset = oOwner
            iColumn = iIndex
            sName = sFieldName
            sDeclared = If(sDeclaredType, "").ToUpperInvariant()
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return sName
            End Get
        End Property

        Public ReadOnly Property Value() As Object
            Get
                Return oRecordset.CurrentValue(iColumn)
            End Get
        End Property

        ' The declared type decides; a computed column takes the type of the values it holds.
        Public ReadOnly Property Type() As DataTypeEnum
            Get
                If sDeclared.StartsWith("VARCHAR") OrElse sDeclared = "TEXT" Then Return DataTypeEnum.adVarWChar
                If sDeclared = "INTEGER" Then Return DataTypeEnum.adInteger
                If sDeclared = "DOUBLE" Then Return DataTypeEnum.adDouble
                If sDeclared = "BIT" Then Return DataTypeEnum.adBoolean
                If sDeclared = "DATETIME" Then Return DataTypeEnum.adDate
                For Each oRow As Object() In oRecordset.Rows()
                    If TypeOf oRow(iColumn) Is Date Then Return DataTypeEnum.adDate
                    If TypeOf oRow(iColumn) Is Integer Then Return DataTypeEnum.adInteger
                    If TypeOf oRow(iColumn) Is Double Then Return DataTypeEnum.adDouble
                Next
                Return DataTypeEnum.adVarWChar
            End Get
        End Property

        Public ReadOnly Property DefinedSize() As Integer
            Get
                Dim m As Match = Regex.Match(sDeclared, "\((\d+)\)")
                If m.Success Then Return CInt(m.Groups(1).Value)
                If sDeclared = "TEXT" Then Return 1073741823
                ' Any declared type without a size in parentheses, other than TEXT, reports 8,
                ' whereas ADO gives each type its own size (4 for a long integer).
                Return 8
            End Get
        End Property

        Public ReadOnly Property Precision() As Byte
            Get
                ' This is fixed at 15 for every column, and NumericScale below at 0, where ADO
                ' reports each column's own precision and scale.
                Return 15
            End Get
        End Property

        Public ReadOnly Property NumericScale() As Byte
            Get
                Return 0
            End Get
        End Property
    End Class

End Namespace
