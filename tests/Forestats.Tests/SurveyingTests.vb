Imports System.Threading
Imports System.Windows.Forms
Imports Forestats

''' <summary>
''' Surveying: landowners, properties, stands, plots and trees, on frmMain's tabs.
''' </summary>
Public Class SurveyingTests

    ''' <summary>
    ''' A database with the trial begun, the surveyor and unit of measure set up, and species, tree
    ''' classes and a practice entered.
    ''' </summary>
    Public Shared Sub SetUp()
        ' Each test that calls this gets its own fresh database.
        TestDatabase.Fresh()
        Dim oIO As New MainIO
        Dim drUnit As DataRow = oIO.UnitOfMeasureRead().Rows(0)
        ' The unit row is saved exactly as read.
        Assert.Equal("", oIO.UnitOfMeasureSave(drUnit))
        Dim drSurveyor As DataRow = oIO.SurveyorRead().Rows(0)
        ' Four surveyor text fields get "X". The state, postal code, phone and e-mail are set
        ' below in forms that SurveyorSave accepts.
        For Each sField As String In New String() {"LastName", "FirstName", "AddressLine1", "City"}
            drSurveyor(sField) = "X"
        Next
        drSurveyor("State") = "IA" : drSurveyor("PostalCode") = "50010" : drSurveyor("Phone") = "515-555-1234" : drSurveyor("EMailAddress") = "x@example.com"
        Assert.Equal("", oIO.SurveyorSave(drSurveyor))
        ' Each pair is a species code, also used as its description, and a taper factor.
        ' TreesAreEnteredInsertedRemovedSavedAndReopened later reads 78 and 80 back from the Trees
        ' table, so saving a tree copies its species' factor.
        For Each oSpecies As Object() In New Object()() {New Object() {"WO", 78}, New Object() {"RM", 80}}
            Dim drSpecies As DataRow = oIO.SpeciesRead().NewRow
            drSpecies("Code") = oSpecies(0) : drSpecies("Description") = oSpecies(0) : drSpecies("TaperFactor") = oSpecies(1)
            Assert.Equal("", oIO.SpeciesSave("", drSpecies))
        Next
        ' Each entry is a class id, a deduction percentage and a Timber flag. SAW and PULP are the
        ' two timber classes that the split test divides a tree between.
        For Each oClass As Object() In New Object()() {New Object() {"1", 0D, False}, New Object() {"2", 20D, False}, New Object() {"SAW", 10D, True}, New Object() {"PULP", 0D, True}}
            Dim drClass As DataRow = oIO.TreeClassesRead().NewRow
            drClass("ClassID") = oClass(0) : drClass("Description") = oClass(0) : drClass("DeductionPercentage") = oClass(1) : drClass("Timber") = oClass(2)
            Assert.Equal("", oIO.TreeClassesSave("", drClass))
        Next
        Dim drPractice As DataRow = oIO.PracticesRead().NewRow
        ' The new practice is given PracticeID 0. The stand test reads Thinning back as PracticeID
        ' 1, so the save assigns the id.
        drPractice("PracticeID") = 0 : drPractice("Practice") = "Thinning"
        Assert.Equal("", oIO.PracticesSave(drPractice))
    End Sub

    ''' <summary>
    ''' Opens the main window and saves a landowner on its tab, as a user does.
    ''' </summary>
    Public Shared Function OpenWithLandOwner(ByVal sName As String) As frmMain
        ' The caller owns the returned form and disposes it; each test wraps it in Using.
        Dim frm As New frmMain
        frm.Show()
        Application.DoEvents()
        frm.tabMain.Tabs("LandOwner").Selected = True
        FillLandOwner(frm, sName)
        ' Once the landowner is saved, the Property tab becomes enabled.
        Save(frm)
        Return frm
    End Function

    Private Shared Sub FillLandOwner(ByVal frm As frmMain, ByVal sName As String)
        frm.txtLOName.Text = sName
        frm.txtLOAddr1.Text = "1 Farm Rd"
        frm.txtLOCity.Text = "Ames"
        ' SelectedItem takes effect only if "IA" is one of the combo's items.
        frm.cmbLOStates.SelectedItem = "IA"
        frm.txtLOPostalCode.Text = "50010"
        frm.txtLOPhone.Text = "5155550000"
    End Sub

    ''' <summary>
    ''' Menu Save; any message it raises fails the test.
    ''' </summary>
    Public Shared Sub Save(ByVal frm As frmMain)
        ' Answer with no reply is called so that Messages then holds only what this save shows.
        ' Any prompt at all fails the Empty check.
        Dialogs.Answer()
        frm.itmSave.PerformClick()
        Assert.Empty(Dialogs.Messages)
        ' Created is the key of every record, kept to the second.
        Thread.Sleep(1100)
    End Sub

    <Fact>
    Public Sub LandOwnersAreAddedPickedChangedSearchedAndDeleted()
        SetUp()
        Using frm As frmMain = OpenWithLandOwner("Smith Farm")
            ' The Created box shows the key the save assigned, which must parse as a date.
            Assert.True(IsDate(frm.txtLOCreated.Text))
            Assert.True(frm.tabMain.Tabs("Property").Enabled)
            ' Cancel empties the fields, so the next Save adds a second landowner instead of
            ' changing the first.
            frm.itmCancel.PerformClick()
            FillLandOwner(frm, "Jones Woods")
            Save(frm)
            Assert.Equal(2, CType(frm.grdLandOwners.DataSource, DataTable).Rows.Count)
            ' No edit box is left in the grid showing another landowner over Jones Woods' row.
            Assert.All(frm.grdLandOwners.Controls.OfType(Of TextBox).Where(Function(t) t.Visible), Sub(t) Assert.Equal("Jones Woods", t.Text))
            ' After Cancel the name is blank, and saving then reports only the missing name.
            frm.itmCancel.PerformClick()
            Assert.Equal("", frm.txtLOName.Text)
            Dialogs.Answer()
            frm.itmSave.PerformClick()
            Assert.Equal("Name must be entered", Dialogs.Messages.Single())

            ' Picking a grid row loads that landowner into the fields. The city change below
            ' therefore updates that landowner's row.
            AdminTests.SelectRow(frm.grdLandOwners, 1)
            Assert.Equal("Smith Farm", frm.txtLOName.Text)
            frm.txtLOCity.Text = "Boone"
            Save(frm)
            Assert.Equal("Boone", TestDatabase.Scalar("select City from LandOwners where Name = 'Smith Farm'"))

            frm.itmCancel.PerformClick()
            ' "smi" finds the landowner whose name begins "Smith", so the search matches part of
            ' the name regardless of case.
            frm.txtLOName.Text = "smi"
            frm.btnLOSearch.PerformClick()
            Assert.Equal("Smith Farm", CType(frm.grdLandOwners.DataSource, DataTable).Rows.Cast(Of DataRow).Single()("Name"))
            ' An empty search shows all landowners again before row 0 is picked.
            frm.txtLOName.Text = ""
            frm.btnLOSearch.PerformClick()

            AdminTests.SelectRow(frm.grdLandOwners, 0)
            Assert.Equal("Jones Woods", frm.txtLOName.Text)
            ' "Yes" confirms the delete prompt. The query after the block shows that only the
            ' other landowner is left.
            Dialogs.Answer("Yes")
            frm.itmDelete.PerformClick()
            Assert.Equal("Do you wish delete all information related to this record?", Dialogs.Messages.Single())
        End Using
        Assert.Equal("Smith Farm", TestDatabase.Scalar("select group_concat(Name) from LandOwners"))
    End Sub

    ''' <summary>
    ''' Goes on from a saved landowner to the Property tab and saves a property there.
    ''' </summary>
    Public Shared Sub AddProperty(ByVal frm As frmMain, ByVal sSection As String, ByVal sTownship As String, Optional ByVal bTimber As Boolean = False)
        ' Cancel after selecting the tab starts a new, empty property.
        frm.tabMain.Tabs("Property").Selected = True
        frm.itmCancel.PerformClick()
        frm.txtPropDescription.Text = "Section " & sSection
        frm.txtPropSection.Text = sSection
        ' County, township and range are combo boxes whose Text takes typed values as well as list
        ' items.
        frm.cmbPropCounty.Text = "Story"
        frm.cmbPropTownship.Text = sTownship
        frm.cmbPropRange.Text = "R24W"
        frm.chkPropTimber.Checked = bTimber
        Save(frm)
        ' A saved property is picked from the grid before going on; the first one is row 0.
        If Not bTimber Then AdminTests.SelectRow(frm.grdProperties, 0)
    End Sub

    <Fact>
    Public Sub PropertiesAreAddedListedAndDeleted()
        SetUp()
        Using frm As frmMain = OpenWithLandOwner("Smith Farm")
            frm.tabMain.Tabs("Property").Selected = True
            ' State is filled from the chosen landowner.
            Assert.Equal("IA", frm.txtPropState.Text)
            frm.txtPropDescription.Text = "North forty"
            frm.cmbPropCounty.Text = "Story"
            frm.cmbPropTownship.Text = "T83N"
            frm.cmbPropRange.Text = "R24W"
            Dialogs.Answer()
            frm.itmSave.PerformClick()
            ' A missing section stops the save with a single message.
            Assert.Equal("Section must be entered", Dialogs.Messages.Single())
            frm.txtPropSection.Text = "12"
            Save(frm)
            AdminTests.SelectRow(frm.grdProperties, 0)
            Assert.Equal("North forty", frm.txtPropDescription.Text)
            Assert.True(IsDate(frm.txtPropCreated.Text))
            ' Picking a saved property enables the Stand and Report tabs.
            Assert.True(frm.tabMain.Tabs("Stand").Enabled)
            Assert.True(frm.tabMain.Tabs("Report").Enabled)

            ' A timber property gets its timber stand and plot at once.
            AddProperty(frm, "13", "T84N", True)
            ' Saving a property marked Timber also creates a stand and a plot, both named
            ' "Timber", in the same save.
            Assert.Equal("Timber", TestDatabase.Scalar("select Name from Stands"))
            Assert.Equal("Timber", TestDatabase.Scalar("select Notes from Plots"))

            ' The county, township and range lists offer what was entered before.
            frm.itmCancel.PerformClick()
            Assert.Contains("Story", frm.cmbPropCounty.Items.Cast(Of String))
            frm.cmbPropCounty.Text = "Story"
            ' The private list builder is called directly with county "Story". The township list
            ' then holds a blank entry followed by each township entered under that county.
            TestDatabase.CallPrivate(frm, "PopulatePropTownship")
            Assert.Equal(New String() {"", "T83N", "T84N"}, frm.cmbPropTownship.Items.Cast(Of String).ToArray())
            frm.cmbPropTownship.Text = "T83N"
            ' The range list is rebuilt for township T83N and offers the range saved with it.
            TestDatabase.CallPrivate(frm, "PopulatePropRange")
            Assert.Contains("R24W", frm.cmbPropRange.Items.Cast(Of String))

            frm.itmReset.PerformClick()
            AdminTests.SelectRow(frm.grdProperties, 1)
            Assert.Equal("13", frm.txtPropSection.Text)
            ' A property below the rows the grid shows is found and loaded again when the tab comes back.
            frm.grdProperties.Height = 30
            ' The grid is only 30 pixels high, so row 1 lies below the visible rows. Leaving the
            ' tab and coming back must still reload the section 13 property.
            frm.tabMain.Tabs("Stand").Selected = True
            frm.tabMain.Tabs("Property").Selected = True
            Assert.Equal("13", frm.txtPropSection.Text)
            AdminTests.SelectRow(frm.grdProperties, 0)
            Assert.Equal("12", frm.txtPropSection.Text)
            ' Deleting the section 12 property leaves the timber property, as the queries after
            ' the block show.
            Dialogs.Answer("Yes")
            frm.itmDelete.PerformClick()
        End Using
        Assert.Equal("13", TestDatabase.Scalar("select group_concat(Section) from Properties"))
        ' Timber is stored in a form that CBool reads as True.
        Assert.True(CBool(TestDatabase.Scalar("select Timber from Properties")))
    End Sub

    <Fact>
    Public Sub StandsAreAddedChangedAndDeleted()
        SetUp()
        Using frm As frmMain = OpenWithLandOwner("Smith Farm")
            AddProperty(frm, "12", "T83N")
            frm.tabMain.Tabs("Stand").Selected = True
            ' The stand tab describes the picked property by township, range and section, built
            ' from its fields.
            Assert.Equal("Township: T83N; Range: R24W; Section: 12", frm.txtStandProperty.Text)
            frm.txtStandName.Text = "Oak ridge"
            frm.txtStandDesc.Text = "South slope"
            frm.calStandReadingDate.Value = New Date(2026, 10, 1)
            frm.txtStandAcreage.Text = "40.5"
            frm.cmbPrismFactor.SelectedItem = 20
            frm.cmbSlope.SelectedItem = 30
            ' Index 1 of the standing-tree list is saved as StandingTree False, as the final
            ' assert shows.
            frm.cmbStandingTree.SelectedIndex = 1
            frm.txtStandYear.Text = "2020"
            Dialogs.Answer()
            frm.itmSave.PerformClick()
            ' Entering a practice year without a practice is rejected.
            Assert.Equal("Practice needs to be entered when year entered", Dialogs.Messages.Single())
            frm.cmbPractice.SelectedItem = "Thinning"
            Save(frm)
            AdminTests.SelectRow(frm.grdStands, 0)
            Assert.True(IsDate(frm.txtStandCreated.Text))
            Assert.True(frm.tabMain.Tabs("Plot").Enabled)

            ' The stand was picked at row 0, so this save changes that stand. The read-back below
            ' finds a single row.
            frm.txtStandAcreage.Text = "41"
            Save(frm)
            ' The private dtPropSelect field holds the picked property's key, which StandsRead
            ' uses to list that property's stands.
            Dim dtStands As DataTable = New MainIO().StandsRead(TestDatabase.GetPrivate(frm, "dtPropSelect"))
            Dim drStand As DataRow = dtStands.Rows.Cast(Of DataRow).Single()
            ' Acreage reads back as a Decimal and PracticeID as Thinning's id, 1. PracticeYear
            ' stays text.
            Assert.Equal(New Object() {"Oak ridge", "South slope", 41D, New Date(2026, 10, 1), 20, 30, False, 1, "2020"}, _
                         New Object() {drStand("Name"), drStand("Description"), drStand("Acreage"), drStand("ReadingDate"), drStand("PrismFactor"), drStand("Slope"), drStand("StandingTree"), drStand("PracticeID"), drStand("PracticeYear")})

            Dialogs.Answer("Yes")
            frm.itmDelete.PerformClick()
        End Using
        ' The scalar count comes back as a Long, hence 0L.
        Assert.Equal(0L, TestDatabase.Scalar("select count(*) from Stands"))
    End Sub

    ''' <summary>
    ''' Goes on from a saved property to a new stand and its first plot.
    ''' </summary>
    Public Shared Sub AddStandAndPlot(ByVal frm As frmMain)
        frm.tabMain.Tabs("Stand").Selected = True
        frm.txtStandName.Text = "Oak ridge"
        frm.txtStandAcreage.Text = "40"
        ' Prism factor 10 and slope 0 must be items in their lists for SelectedItem to take them.
        frm.cmbPrismFactor.SelectedItem = 10
        frm.cmbSlope.SelectedItem = 0
        Save(frm)
        ' Each saved record is picked from its grid so that the next tab opens enabled and tied to
        ' it.
        AdminTests.SelectRow(frm.grdStands, 0)
        frm.tabMain.Tabs("Plot").Selected = True
        frm.txtPlotNotes.Text = "Plot 1"
        Save(frm)
        AdminTests.SelectRow(frm.grdPlots, 0)
    End Sub

    <Fact>
    Public Sub PlotsAreAddedAndDeleted()
        SetUp()
        Using frm As frmMain = OpenWithLandOwner("Smith Farm")
            AddProperty(frm, "12", "T83N")
            AddStandAndPlot(frm)
            ' The plot tab shows the name of its parent stand.
            Assert.Equal("Oak ridge", frm.txtPlotStandName.Text)
            Assert.True(IsDate(frm.txtPlotCreated.Text))
            Assert.True(frm.tabMain.Tabs("Tree").Enabled)
            frm.itmCancel.PerformClick()
            frm.txtPlotNotes.Text = "Plot 2"
            Save(frm)
            ' Both plots were saved under the one stand.
            Assert.Equal(2L, TestDatabase.Scalar("select count(*) from Plots"))

            AdminTests.SelectRow(frm.grdPlots, 1)
            Assert.Equal("Plot 2", frm.txtPlotNotes.Text)
            AdminTests.SelectRow(frm.grdPlots, 0)
            Assert.Equal("Plot 1", frm.txtPlotNotes.Text)
            Dialogs.Answer("Yes")
            ' Row 0, "Plot 1", is deleted; only "Plot 2" remains.
            frm.itmDelete.PerformClick()
        End Using
        Assert.Equal("Plot 2", TestDatabase.Scalar("select group_concat(Notes) from Plots"))
    End Sub

    <Fact>
    Public Sub GridsKeepNoSelectionFromALongerTableShownBefore()
        SetUp()
        ' Smith B has three properties, the last of them three stands, the last of those three plots;
        ' Smith A two of each. Each record's Created key is a second of its own.
        Dim sInserts As String() = {"insert into Properties values ('IA', 'Story', 'T{2}', 'R24W', '{2}', 'North', '{1}', '{0}', '{0}', 0)", _
            "insert into Stands values ('', 40, '2026-01-{3:00} 00:00:00', 10, 0, '', '{0}', '{0}', '{1}', 1, 'Stand {2}', 0, '')", _
            "insert into Plots values ('Plot {2}', '{1}', '{0}', '{0}')"}
        ' dtKey moves on one second for each inserted record, so every Created key is unique.
        Dim dtKey As Date = New Date(2026, 1, 1)
        ' Each entry is a landowner name and how many properties, stands and plots to insert.
        ' Jones, with 0, gets none.
        For Each oOwner As Object() In New Object()() {New Object() {"Jones", 0}, New Object() {"Smith A", 2}, New Object() {"Smith B", 3}}
            dtKey = dtKey.AddSeconds(1)
            TestDatabase.Scalar(String.Format("insert into LandOwners values ('{1}', '1 Farm Rd', '', 'Ames', 'IA', '50010', '515-555-0000', '', '{0:yyyy-MM-dd HH:mm:ss}', '{0:yyyy-MM-dd HH:mm:ss}')", dtKey, oOwner(0)))
            For Each sInsert As String In sInserts
                ' sParent is taken before each batch, so a batch hangs under the last record
                ' inserted at the level above. For Smith B at second t, the properties take t+1 to
                ' t+3, the stands hang under t+3 and take t+4 to t+6, and the plots hang under
                ' t+6.
                Dim sParent As String = dtKey.ToString("yyyy-MM-dd HH:mm:ss")
                For i As Integer = 1 To oOwner(1)
                    dtKey = dtKey.AddSeconds(1)
                    TestDatabase.Scalar(String.Format(sInsert, dtKey.ToString("yyyy-MM-dd HH:mm:ss"), sParent, i, 10 - i))
                Next
            Next
        Next
        Using frm As New frmMain
            frm.Show()
            Application.DoEvents()
            Dim sTabs As String() = {"LandOwner", "Property", "Stand", "Plot"}
            Dim grdTabs As DataGrid() = {frm.grdLandOwners, frm.grdProperties, frm.grdStands, frm.grdPlots}
            frm.tabMain.Tabs("LandOwner").Selected = True
            ' Row 2 is picked while all three landowners are listed, leaving a selection that the
            ' shorter lists later must not keep.
            ClickRow(frm.grdLandOwners, 2)
            ' Search narrows the landowners to the two Smiths.
            frm.itmCancel.PerformClick()
            frm.txtLOName.Text = "Smith"
            frm.btnLOSearch.PerformClick()
            ' In the narrowed list, row 1 is Smith B.
            ClickRow(frm.grdLandOwners, 1)
            Assert.Equal("Smith B", frm.txtLOName.Text)
            ' The loop picks the third row of Smith B's properties, stands and plots in turn,
            ' ending on Plot 3.
            For i As Integer = 1 To 3
                frm.tabMain.Tabs(sTabs(i)).Selected = True
                ClickRow(grdTabs(i), 2)
            Next
            Assert.Equal("Plot 3", frm.txtPlotNotes.Text)
            ' Each grid then shows Smith A's shorter tables.
            Dim txtPicked As TextBox() = {frm.txtLOName, frm.txtPropSection, frm.txtStandName, frm.txtPlotNotes}
            Dim sPicked As String() = {"Smith A", "2", "Stand 2", "Plot 2"}
            ' Going back through the tabs, each picks row 1, the last row of Smith A's two-row
            ' tables. It must load Smith A's second record, not anything left from Smith B's
            ' longer tables.
            For i As Integer = 0 To 3
                frm.tabMain.Tabs(sTabs(i)).Selected = True
                ClickRow(grdTabs(i), 1)
                Assert.Equal(sPicked(i), txtPicked(i).Text)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' A mouse click on a row: the grid's own mouse-down, then the form's Click handler.
    ''' </summary>
    Private Shared Sub ClickRow(ByVal grd As DataGrid, ByVal iRow As Integer)
        ' The row's first cell is found, and a point 2 pixels inside it lands the mouse-down on
        ' that cell.
        Dim rCell As Drawing.Rectangle = grd.GetCellBounds(iRow, 0)
        ' OnMouseDown is protected, so it is invoked by reflection with a single left click.
        TestDatabase.CallPrivate(grd, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, rCell.X + 2, rCell.Y + 2, 0))
        AdminTests.SelectRow(grd, iRow)
    End Sub

    ''' <summary>
    ''' A landowner with a property, a stand and a plot, entered on the tabs, and the Trees tab shown.
    ''' </summary>
    Public Shared Function OpenOnTrees() As frmMain
        ' The caller owns and disposes the returned form.
        Dim frm As frmMain = OpenWithLandOwner("Smith Farm")
        AddProperty(frm, "12", "T83N")
        AddStandAndPlot(frm)
        frm.tabMain.Tabs("Tree").Selected = True
        Return frm
    End Function

    ''' <summary>
    ''' Fills one tree row on the Trees tab: nine panel controls a row.
    ''' </summary>
    Public Shared Sub FillTree(ByVal frm As frmMain, ByVal iRow As Integer, ByVal sSpecies As String, ByVal sDBH As String, ByVal sLength As String, ByVal sClass As String, ByVal sQuantity As String, ByVal sTenYear As String)
        ' Each tree row is a block of nine controls. As these tests use them, offset 0 inserts a
        ' row above, 1 to 6 are species, DBH, length, class, quantity and ten-year growth, 7
        ' removes the row, and 8 holds the class split. Row 1's species is therefore at index 10.
        Dim oRow As Control.ControlCollection = frm.pnlTrees.Controls
        oRow(iRow * 9 + 1).Text = sSpecies
        oRow(iRow * 9 + 2).Text = sDBH
        oRow(iRow * 9 + 3).Text = sLength
        oRow(iRow * 9 + 4).Text = sClass
        oRow(iRow * 9 + 5).Text = sQuantity
        oRow(iRow * 9 + 6).Text = sTenYear
    End Sub

    Private Shared Function TreeRows(ByVal frm As frmMain) As String()
        Dim sRows As New List(Of String)
        ' Integer division by nine gives the row count. Offsets 1 to 6 are joined with spaces, so
        ' blank fields show as doubled spaces, as in "RM   1 1 ".
        For i As Integer = 0 To frm.pnlTrees.Controls.Count \ 9 - 1
            sRows.Add(String.Join(" ", Enumerable.Range(1, 6).Select(Function(j) frm.pnlTrees.Controls(i * 9 + j).Text)))
        Next
        Return sRows.ToArray()
    End Function

    <Fact>
    Public Sub TreesAreEnteredInsertedRemovedSavedAndReopened()
        SetUp()
        Using frm As frmMain = OpenOnTrees()
            Assert.Equal("Plot 1", frm.txtTreesPlot.Text)
            FillTree(frm, 0, "WO", "14", "32", "2", "3", "1.5")
            ' Enter on the last row's ten-year growth opens a new row below.
            TestDatabase.CallPrivate(frm, "ProcessEnter", 6)
            FillTree(frm, 1, "RM", "10", "16", "1", "1", "")
            ' Row 1's insert button adds a row above it. The new row copies row 1's species, class
            ' and quantity and leaves DBH, length and ten-year empty.
            CType(frm.pnlTrees.Controls(9), Button).PerformClick()
            Assert.Equal(New String() {"WO 14 32 2 3 1.5", "RM   1 1 ", "RM 10 16 1 1 "}, TreeRows(frm))
            FillTree(frm, 1, "WO", "12", "24", "1", "2", "")
            ' Row 1's remove button, at offset 7, drops the row that was just filled.
            CType(frm.pnlTrees.Controls(9 + 7), Button).PerformClick()
            Assert.Equal(New String() {"WO 14 32 2 3 1.5", "RM 10 16 1 1 "}, TreeRows(frm))

            ' A non-numeric DBH makes the save report two messages and write no trees.
            frm.pnlTrees.Controls(2).Text = "big"
            Dialogs.Answer()
            frm.itmSave.PerformClick()
            Assert.StartsWith("Please verify DBH, length, and quantity are numeric", Dialogs.Messages(0))
            Assert.Equal("Error during saving of the trees", Dialogs.Messages(1))
            Assert.Equal(0L, TestDatabase.Scalar("select count(*) from Trees"))
            frm.pnlTrees.Controls(2).Text = "14"
            Save(frm)
            frm.itmReset.PerformClick()
            Assert.Equal(New String() {"WO 14 32 2 3 1.5", "RM 10 16 1 1 ", "RM   1 1 "}, TreeRows(frm))
        End Using
        ' Trees 1 and 2 carry the taper factors of their species from SetUp: 78 for WO and 80 for
        ' RM.
        Assert.Equal(78L, TestDatabase.Scalar("select TaperFactor from Trees where TreeID = 1"))
        Assert.Equal(80L, TestDatabase.Scalar("select TaperFactor from Trees where TreeID = 2"))
    End Sub

    <Fact>
    Public Sub TreesScreenMovesToPreviousNextAndNewPlots()
        SetUp()
        Using frm As frmMain = OpenOnTrees()
            ' The new-plot button saves and shows the next plot, numbered after the last one.
            frm.btnTreeNewPlot.PerformClick()
            Assert.Equal("Plot 2", frm.txtTreesPlot.Text)
            ' The sleep keeps the next plot's Created key, kept to the second, apart from the
            ' last.
            Thread.Sleep(1100)
            frm.btnTreeNewPlot.PerformClick()
            Assert.Equal("Plot 3", frm.txtTreesPlot.Text)
            frm.btnTreePrevPlot.PerformClick()
            Assert.Equal("Plot 2", frm.txtTreesPlot.Text)
            frm.btnTreePrevPlot.PerformClick()
            Assert.Equal("Plot 1", frm.txtTreesPlot.Text)
            Dialogs.Answer()
            ' Going back from the first plot shows one message and stays on Plot 1.
            frm.btnTreePrevPlot.PerformClick()
            Assert.Equal("No plot found before current plot", Dialogs.Messages.Single())
            frm.btnTreeNextPlot.PerformClick()
            Assert.Equal("Plot 2", frm.txtTreesPlot.Text)
            ' New from an earlier plot moves to the new plot.
            Thread.Sleep(1100)
            frm.btnTreeNewPlot.PerformClick()
            Assert.Equal("Plot 4", frm.txtTreesPlot.Text)
        End Using
        ' The one plot from AddStandAndPlot and the three made here give four.
        Assert.Equal(4L, TestDatabase.Scalar("select count(*) from Plots"))
    End Sub

    <Fact>
    Public Sub ATimberTreeIsSplitAcrossClasses()
        SetUp()
        Using frm As frmMain = OpenWithLandOwner("Smith Farm")
            AddProperty(frm, "12", "T83N", True)
            ' AddProperty skips picking for a timber property, so the test picks row 0 itself.
            AdminTests.SelectRow(frm.grdProperties, 0)
            ' A timber property has one stand and one plot, so the button goes straight to its trees.
            frm.btnPropStand.PerformClick()
            Assert.True(frm.tabMain.Tabs("Tree").Selected)
            FillTree(frm, 0, "WO", "16", "32", "PULP", "1", "")
            ' Choosing "Split" in the class combo opens the split dialog, held in a private field
            ' of the form.
            CType(frm.pnlTrees.Controls(4), ComboBox).SelectedItem = "Split"
            Dim frmSplit As frmTreeClassSplit = TestDatabase.GetPrivate(frm, "frmTreeClassSplit")
            Assert.True(frmSplit.Visible)
            ' The window leaves room for its Save and Close menu (Mono draws none on a tool window).
            Assert.True(frmSplit.Height - frmSplit.ClientSize.Height > SystemInformation.CaptionHeight + SystemInformation.MenuHeight)
            ' Controls 1 and 3 are the PULP and SAW percents. Saving writes them without "%" into
            ' offset 8 as "PULP:60;SAW:40".
            frmSplit.Controls(1).Text = "60%"
            frmSplit.Controls(3).Text = "40%"
            frmSplit.itmSave.PerformClick()
            Assert.Equal("PULP:60;SAW:40", frm.pnlTrees.Controls(8).Text)
            ' A split that gives one class 100% is shown again as saved when the dialog reopens.
            For Each sPercents As String() In New String()() {New String() {"60%", "100%", "0%", "PULP:100"}, New String() {"100%", "60%", "40%", "PULP:60;SAW:40"}}
                Dim sSaved As String = frm.pnlTrees.Controls(8).Text
                ' The private LoadTreeClassSplit is called with the class combo to reopen the
                ' dialog. Reopening must leave the saved split text unchanged.
                TestDatabase.CallPrivate(frm, "LoadTreeClassSplit", frm.pnlTrees.Controls(4))
                frmSplit = TestDatabase.GetPrivate(frm, "frmTreeClassSplit")
                Assert.Equal(sSaved, frm.pnlTrees.Controls(8).Text)
                Assert.Equal(sPercents(0), frmSplit.Controls(1).Text)
                sPercents = sPercents.Skip(1).ToArray()
                frmSplit.Controls(1).Text = sPercents(0)
                frmSplit.Controls(3).Text = sPercents(1)
                frmSplit.itmSave.PerformClick()
                Assert.Equal(sPercents(2), frm.pnlTrees.Controls(8).Text)
            Next
            ' Inserting a row above the split row opens no split dialog.
            CType(frm.pnlTrees.Controls(0), Button).PerformClick()
            Assert.False(CType(TestDatabase.GetPrivate(frm, "frmTreeClassSplit"), Form).Visible)
            Assert.Equal("PULP:60;SAW:40", frm.pnlTrees.Controls(17).Text)
            Save(frm)
        End Using
        ' The split text is what gets stored as the tree's ClassID.
        Assert.Equal("PULP:60;SAW:40", TestDatabase.Scalar("select ClassID from Trees"))
    End Sub

    ''' <summary>
    ''' Builds landowner, property, stand, plot and trees through MainIO; returns the landowner's key.
    ''' </summary>
    Public Shared Function BuildChain(ByVal oIO As MainIO, ByVal sName As String, ByVal iPlots As Integer) As Date
        Dim drOwner As DataRow = oIO.LandOwnersRead().NewRow
        drOwner("Name") = sName : drOwner("AddressLine1") = "1 Farm Rd" : drOwner("AddressLine2") = "" : drOwner("City") = "Ames"
        drOwner("State") = "IA" : drOwner("PostalCode") = "50010" : drOwner("Phone") = "515-555-0000" : drOwner("EMailAddress") = ""
        drOwner("Created") = New Date(1900, 1, 1)
        ' LandOwnersSave returns the key it assigned, which CDate parses. The other saves return
        ' "", so their keys are read back from the table.
        Dim dtOwner As Date = CDate(oIO.LandOwnersSave(drOwner))
        Dim drProperty As DataRow = oIO.PropertiesRead(dtOwner).NewRow
        drProperty("Description") = "North" : drProperty("Section") = "12" : drProperty("Township") = "T83N" : drProperty("County") = "Story"
        drProperty("Range") = "R24W" : drProperty("State") = "IA" : drProperty("LandOwner") = dtOwner : drProperty("Created") = New Date(1900, 1, 1) : drProperty("Timber") = False
        Assert.Equal("", oIO.PropertiesSave(drProperty))
        ' The owner has just one property, so Rows(0) is the one just saved; the stand read below
        ' works the same way.
        Dim dtProperty As Date = oIO.PropertiesRead(dtOwner).Rows(0)("Created")
        Dim drStand As DataRow = oIO.StandsRead(dtProperty).NewRow
        drStand("Name") = "Oak" : drStand("Description") = "" : drStand("Acreage") = 10 : drStand("ReadingDate") = Today : drStand("PrismFactor") = 10
        drStand("Slope") = 0 : drStand("GPS") = "" : drStand("Property") = dtProperty : drStand("Created") = New Date(1900, 1, 1)
        drStand("StandingTree") = True : drStand("PracticeID") = 0 : drStand("PracticeYear") = ""
        Assert.Equal("", oIO.StandsSave(drStand))
        Dim dtStand As Date = oIO.StandsRead(dtProperty).Rows(0)("Created")
        For i As Integer = 1 To iPlots
            Dim drPlot As DataRow = oIO.PlotsRead(dtStand).NewRow
            drPlot("Notes") = "Plot " & i : drPlot("Stand") = dtStand : drPlot("Created") = New Date(1900, 1, 1)
            Assert.Equal("", oIO.PlotsSave(drPlot))
            ' The sleep gives each plot a Created key of its own second.
            Thread.Sleep(1100)
        Next
        ' Each plot gets the same two trees, so a chain with 2 plots has 4 trees.
        For Each drPlot As DataRow In oIO.PlotsRead(dtStand).Rows
            Dim dtTrees As DataTable = oIO.TreesRead(drPlot("Created"))
            For Each oTree As Object() In New Object()() {New Object() {"WO", 14, 32D, "1", 2}, New Object() {"RM", 10, 16D, "2", 1}}
                Dim drTree As DataRow = dtTrees.NewRow
                drTree("SpeciesCode") = oTree(0) : drTree("DBH") = oTree(1) : drTree("Length") = oTree(2) : drTree("ClassID") = oTree(3) : drTree("Quantity") = oTree(4) : drTree("TenYear") = ""
                dtTrees.Rows.Add(drTree)
            Next
            ' TreesSave takes the plot key and the whole table of new rows.
            Assert.Equal("", oIO.TreesSave(drPlot("Created"), dtTrees))
            ' Trees are keyed by their save time and row number.
            Thread.Sleep(1100)
        Next
        Return dtOwner
    End Function

    <Fact>
    Public Sub DeletingARecordTakesEverythingBelowItAndNothingElse()
        SetUp()
        Dim oIO As New MainIO
        Dim dtKeep As Date = BuildChain(oIO, "Keep", 1)
        Dim dtGone As Date = BuildChain(oIO, "Gone", 2)
        ' Keep's one plot and Gone's two plots, with 2 trees each, give 6 trees.
        Assert.Equal(6L, TestDatabase.Scalar("select count(*) from Trees"))
        Assert.Equal("", oIO.LandOwnersDelete(dtGone))
        ' Only Keep's chain is left: one record at each level and its two trees.
        Assert.Equal(New Object() {1L, 1L, 1L, 1L, 2L}, New Object() {TestDatabase.Scalar("select count(*) from LandOwners"), _
            TestDatabase.Scalar("select count(*) from Properties"), TestDatabase.Scalar("select count(*) from Stands"), _
            TestDatabase.Scalar("select count(*) from Plots"), TestDatabase.Scalar("select count(*) from Trees")})
        Dim dtStand As Date = oIO.StandsRead(oIO.PropertiesRead(dtKeep).Rows(0)("Created")).Rows(0)("Created")
        ' Deleting the stand removes its plot and trees. Both counts are Long, so their sum is
        ' checked against 0L.
        Assert.Equal("", oIO.StandsDelete(dtStand))
        Assert.Equal(0L, TestDatabase.Scalar("select count(*) from Plots") + TestDatabase.Scalar("select count(*) from Trees"))
    End Sub

    ''' <summary>
    ''' Moves every key of the surveying chain to 5 March 2026, keeping its time, and makes this
    ''' thread write dates day first and decimals with a comma, as a German machine does.
    ''' </summary>
    Public Shared Function DayFirstKeys(Optional ByVal sFile As String = "ForeSTats.mdb") As Globalization.CultureInfo
        For Each sColumns As String In New String() {"LandOwners Created", "Properties Created LandOwner", "Stands Created Property", "Plots Created Stand", "Trees Created Plot"}
            Dim sNames As String() = sColumns.Split(" "c)
            For i As Integer = 1 To sNames.Length - 1
                ' substr(column, 12) keeps the time after the 11-character "yyyy-MM-dd " prefix.
                ' The new date is joined in front of it. The parent columns get the same rewrite,
                ' so child keys still match their parents.
                TestDatabase.Scalar("update " & sNames(0) & " set " & sNames(i) & " = '2026-03-05 ' || substr(" & sNames(i) & ", 12)", sFile)
            Next
        Next
        ' The previous culture is returned, and the caller must restore it, as the test below does
        ' in Finally.
        Dim oCulture As Globalization.CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Return oCulture
    End Function

    <Fact>
    Public Sub UnderADayFirstDateFormatTheChainIsReadChangedComputedAndDeletedByItsKeys()
        SetUp()
        Dim oIO As New MainIO
        BuildChain(oIO, "Keep", 1)
        BuildChain(oIO, "Gone", 1)
        Dim oCulture As Globalization.CultureInfo = DayFirstKeys()
        Try
            Dim drOwner As DataRow = oIO.LandOwnersRead().Select("Name = 'Keep'")(0)
            ' The apostrophe checks that the name is quoted in the SQL while the row's value stays
            ' as typed.
            drOwner("City") = "O'Neill"
            oIO.LandOwnersSave(drOwner)
            ' The caller's row keeps its text; only the SQL doubles the quote.
            Assert.Equal("O'Neill", drOwner("City"))
            Assert.Equal("O'Neill", TestDatabase.Scalar("select City from LandOwners where Name = 'Keep'"))
            Dim dtProperty As Date = oIO.PropertiesRead(drOwner("Created")).Rows(0)("Created")
            Assert.Equal(1, oIO.StandsRead(dtProperty).Rows.Count)
            ' ReportExtract fills TreesCalc, and every row must have an average diameter and a
            ' total count.
            Assert.True(oIO.ReportExtract())
            Assert.Equal(0L, TestDatabase.Scalar("select count(*) from TreesCalc where AveDiameterByClass is null or TotalNo is null"))
            Assert.Equal("", oIO.LandOwnersDelete(oIO.LandOwnersRead().Select("Name = 'Gone'")(0)("Created")))
        Finally
            Thread.CurrentThread.CurrentCulture = oCulture
        End Try
        Assert.Equal(New Object() {1L, 1L, 1L, 1L, 2L}, New Object() {TestDatabase.Scalar("select count(*) from LandOwners"), _
            TestDatabase.Scalar("select count(*) from Properties"), TestDatabase.Scalar("select count(*) from Stands"), _
            TestDatabase.Scalar("select count(*) from Plots"), TestDatabase.Scalar("select count(*) from Trees")})
    End Sub

    <Fact>
    Public Sub SaveRulesOfTheSurveyingChain()
        SetUp()
        Dim oIO As New MainIO
        Dim dtOwner As Date = BuildChain(oIO, "Smith", 1)
        Dim drOwner As DataRow = oIO.LandOwnersRead().Rows(0)
        drOwner("Name") = " "
        Assert.Equal("Error during save: Please verify name is entered", oIO.LandOwnersSave(drOwner))
        ' A four-digit postal code is rejected for IA.
        drOwner("Name") = "Smith" : drOwner("PostalCode") = "5001"
        Assert.Equal("Error during save: Please verify zip or postal codes is entered", oIO.LandOwnersSave(drOwner))
        ' For state ON, a letter-and-digit code in lower case passes the postal check, so the
        ' e-mail check is the one reported.
        drOwner("State") = "ON" : drOwner("PostalCode") = "k1a 0b1" : drOwner("EMailAddress") = "no-at-sign"
        Assert.Equal("Error during save: Please verify e-mail is entered correctly", oIO.LandOwnersSave(drOwner))

        Dim drProperty As DataRow = oIO.PropertiesRead(dtOwner).Rows(0)
        drProperty("Section") = ""
        Assert.Equal("Error during save: Please verify section is entered", oIO.PropertiesSave(drProperty))
        Dim drStand As DataRow = oIO.StandsRead(drProperty("Created")).Rows(0)
        ' A three-digit practice year is rejected.
        drStand("PracticeYear") = "123"
        Assert.Equal("Error during save: Please verify practice year is valid", oIO.StandsSave(drStand))
        Dim drPlot As DataRow = oIO.PlotsRead(drStand("Created")).Rows(0)
        drPlot("Notes") = " "
        Assert.Equal("Error during save: Please verify description is entered", oIO.PlotsSave(drPlot))
        ' A changed record is found again by its Created key.
        drPlot("Notes") = "Plot A"
        ' Saving the changed plot succeeds and updates the existing row; the table still has a
        ' single plot.
        Assert.Equal("", oIO.PlotsSave(drPlot))
        Assert.Equal("Plot A", TestDatabase.Scalar("select Notes from Plots"))
    End Sub

End Class
