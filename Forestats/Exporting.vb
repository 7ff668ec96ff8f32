Option Strict Off
Option Explicit On

''' <summary>
''' The data set MainIO.Exporting fills and writes as ForeSTats.xml: each landowner holds its
''' properties, each property its stands, each stand its plots and each plot its trees. A child is
''' tied to its parent by the parent's Created value.
''' </summary>
Public Class Exporting
    Inherits DataSet

    ''' <summary>
    ''' The five tables are built with the data set, and the fields are read-only, so the relations
    ''' made in the constructor always point at these same table objects.
    ''' </summary>
    Public ReadOnly LandOwners As New LandOwnersDataTable
    Public ReadOnly Properties As New PropertiesDataTable
    Public ReadOnly Stands As New StandsDataTable
    Public ReadOnly Plots As New PlotsDataTable
    Public ReadOnly Trees As New TreesDataTable

    ''' <summary>
    ''' DataSet.WriteXml uses the data set name Exporting as its root element, and each table's name
    ''' becomes the element name of its rows.
    ''' </summary>
    Public Sub New()
        MyBase.New("Exporting")
        ' Relations.Add can only join columns of tables already in this data set, so the tables
        ' are added before any AddRelation call.
        Tables.AddRange(New DataTable() {LandOwners, Properties, Stands, Plots, Trees})
        ' Each link ties a parent's Created to the child column that stores it, so a property's
        ' LandOwner date equals its owner's Created.
        AddRelation(LandOwners, Properties, "LandOwner")
        AddRelation(Properties, Stands, "Property")
        AddRelation(Stands, Plots, "Stand")
        AddRelation(Plots, Trees, "Plot")
    End Sub

    ''' <summary>
    ''' The relation is named parent_child, e.g. LandOwners_Properties. Relations.Add with two
    ''' columns also creates a unique constraint on the parent's Created and a foreign key on the
    ''' child column. Two rows in one table with the same Created, or a child date that matches no
    ''' parent, therefore make Rows.Add throw. Nested = True makes WriteXml write each child row
    ''' inside its parent's element rather than in a separate list.
    ''' </summary>
    Private Sub AddRelation(ByVal dtParent As DataTable, ByVal dtChild As DataTable, ByVal sChildColumn As String)
        Relations.Add(dtParent.TableName & "_" & dtChild.TableName, dtParent.Columns("Created"), dtChild.Columns(sChildColumn)).Nested = True
    End Sub

    ''' <summary>
    ''' Columns are given as name and type pairs, in the order the Add functions take them.
    ''' </summary>
    Private Shared Sub AddColumns(ByVal dtTable As DataTable, ByVal ParamArray oColumns() As Object)
        ' Walks the array two items at a time: with four items UBound is 3, so i takes 0 and 2. An
        ' odd count pushes the last i + 1 outside the array and throws, and an empty list adds
        ' nothing.
        For i As Integer = 0 To UBound(oColumns) Step 2
            ' The second item of each pair must be a Type, or the CType cast fails.
            dtTable.Columns.Add(CStr(oColumns(i)), CType(oColumns(i + 1), Type))
        Next
    End Sub

    ''' <summary>
    ''' Builds a row of the table's own row class, fills it by position, adds it and returns the
    ''' added row.
    ''' </summary>
    Private Shared Function AddRow(ByVal dtTable As DataTable, ByVal drParent As DataRow, ByVal oValues() As Object) As DataRow
        ' NewRow calls NewRowFromBuilder, so this row is the typed class the Add functions return;
        ' with Option Strict Off, that narrowing is checked at run time.
        Dim drRow As DataRow = dtTable.NewRow
        ' ItemArray fills columns by position, so oValues must follow the order AddColumns gave.
        ' More values than columns throw, and fewer leave the remaining columns DBNull.
        drRow.ItemArray = oValues
        ' SetParentRow copies the parent's Created into the child's link column and overwrites the
        ' date passed in the values. This works because each child table has exactly one relation
        ' to its parent.
        If Not drParent Is Nothing Then drRow.SetParentRow(drParent)
        ' Constraints are checked here, so a duplicate Created or a link date with no parent
        ' throws, and the row is not added.
        dtTable.Rows.Add(drRow)
        Return drRow
    End Function

    Public Class LandOwnersDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("LandOwners")
            AddColumns(Me, "Name", GetType(String), "AddressLine1", GetType(String), "AddressLine2", GetType(String), _
                       "City", GetType(String), "State", GetType(String), "PostalCode", GetType(String), "Phone", GetType(String), _
                       "EmailAddress", GetType(String), "Created", GetType(Date), "LastUpdate", GetType(Date))
        End Sub

        ''' <summary>
        ''' Landowners are top level, so no parent is passed, and Created alone must be unique among
        ''' them.
        ''' </summary>
        Public Function AddLandOwnersRow(ByVal Name As String, ByVal AddressLine1 As String, ByVal AddressLine2 As String, ByVal City As String, ByVal State As String, ByVal PostalCode As String, ByVal Phone As String, ByVal EmailAddress As String, ByVal Created As Date, ByVal LastUpdate As Date) As LandOwnersRow
            Return AddRow(Me, Nothing, New Object() {Name, AddressLine1, AddressLine2, City, State, PostalCode, Phone, EmailAddress, Created, LastUpdate})
        End Function

        ''' <summary>
        ''' Without this override, NewRow would give a plain DataRow, and the conversion to
        ''' LandOwnersRow in AddLandOwnersRow would fail.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New LandOwnersRow(builder)
        End Function
    End Class

    Public Class PropertiesDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("Properties")
            ' LandOwner is a Date because it holds the owning landowner's Created, the column the
            ' relation links on.
            AddColumns(Me, "Description", GetType(String), "Section", GetType(String), "Township", GetType(String), _
                       "County", GetType(String), "LandOwner", GetType(Date), "Created", GetType(Date), "LastUpdate", GetType(Date), _
                       "Range", GetType(String), "State", GetType(String), "Timber", GetType(Boolean))
        End Sub

        ''' <summary>
        ''' When parentLandOwnersRow is given, its Created replaces LandOwner. When it is Nothing,
        ''' LandOwner must already match a landowner's Created, or the row is rejected.
        ''' </summary>
        Public Function AddPropertiesRow(ByVal Description As String, ByVal Section As String, ByVal Township As String, ByVal County As String, ByVal LandOwner As Date, ByVal Created As Date, ByVal LastUpdate As Date, ByVal Range As String, ByVal State As String, ByVal Timber As Boolean, ByVal parentLandOwnersRow As LandOwnersRow) As PropertiesRow
            Return AddRow(Me, parentLandOwnersRow, New Object() {Description, Section, Township, County, LandOwner, Created, LastUpdate, Range, State, Timber})
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New PropertiesRow(builder)
        End Function
    End Class

    Public Class StandsDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("Stands")
            AddColumns(Me, "Description", GetType(String), "Acreage", GetType(Long), "ReadingDate", GetType(Date), _
                       "PrismFactor", GetType(Long), "Slope", GetType(Long), "GPS", GetType(String), "Created", GetType(Date), _
                       "LastUpdate", GetType(Date), "Property", GetType(Date), "StandingTree", GetType(Boolean), _
                       "Name", GetType(String), "Practice", GetType(String), "PracticeYear", GetType(String))
        End Sub

        ''' <summary>
        ''' Property is in brackets because it is a Visual Basic keyword; a parent row given here
        ''' overrides the date in that argument, as in the other Add functions.
        ''' </summary>
        Public Function AddStandsRow(ByVal Description As String, ByVal Acreage As Long, ByVal ReadingDate As Date, ByVal PrismFactor As Long, ByVal Slope As Long, ByVal GPS As String, ByVal Created As Date, ByVal LastUpdate As Date, ByVal [Property] As Date, ByVal StandingTree As Boolean, ByVal Name As String, ByVal Practice As String, ByVal PracticeYear As String, ByVal parentPropertiesRow As PropertiesRow) As StandsRow
            Return AddRow(Me, parentPropertiesRow, New Object() {Description, Acreage, ReadingDate, PrismFactor, Slope, GPS, Created, LastUpdate, [Property], StandingTree, Name, Practice, PracticeYear})
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New StandsRow(builder)
        End Function
    End Class

    Public Class PlotsDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("Plots")
            ' Stand holds the parent stand's Created.
            AddColumns(Me, "Notes", GetType(String), "Stand", GetType(Date), "Created", GetType(Date), "LastUpdate", GetType(Date))
        End Sub

        Public Function AddPlotsRow(ByVal Notes As String, ByVal Stand As Date, ByVal Created As Date, ByVal LastUpdate As Date, ByVal parentStandsRow As StandsRow) As PlotsRow
            Return AddRow(Me, parentStandsRow, New Object() {Notes, Stand, Created, LastUpdate})
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New PlotsRow(builder)
        End Function
    End Class

    Public Class TreesDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("Trees")
            AddColumns(Me, "SpeciesCode", GetType(String), "ClassID", GetType(String), "DBH", GetType(Long), _
                       "Length", GetType(Decimal), "TenYear", GetType(String), "Quantity", GetType(Long), _
                       "TaperFactor", GetType(Long), "Plot", GetType(Date), "Created", GetType(Date), _
                       "LastUpdate", GetType(Date), "TreeID", GetType(Long))
        End Sub

        ''' <summary>
        ''' TreeID takes part in no relation; only Plot ties a tree to its plot.
        ''' </summary>
        Public Function AddTreesRow(ByVal SpeciesCode As String, ByVal ClassID As String, ByVal DBH As Long, ByVal Length As Decimal, ByVal TenYear As String, ByVal Quantity As Long, ByVal TaperFactor As Long, ByVal Plot As Date, ByVal Created As Date, ByVal LastUpdate As Date, ByVal TreeID As Long, ByVal parentPlotsRow As PlotsRow) As TreesRow
            Return AddRow(Me, parentPlotsRow, New Object() {SpeciesCode, ClassID, DBH, Length, TenYear, Quantity, TaperFactor, Plot, Created, LastUpdate, TreeID})
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New TreesRow(builder)
        End Function
    End Class

    ''' <summary>
    ''' The row classes add no members of their own. They exist so that each table's
    ''' NewRowFromBuilder returns its own type, and the Friend constructor leaves NewRow as the only
    ''' way for other assemblies to get one.
    ''' </summary>
    Public Class LandOwnersRow
        Inherits DataRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub
    End Class

    Public Class PropertiesRow
        Inherits DataRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub
    End Class

    Public Class StandsRow
        Inherits DataRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub
    End Class

    Public Class PlotsRow
        Inherits DataRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub
    End Class

    Public Class TreesRow
        Inherits DataRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub
    End Class

End Class
