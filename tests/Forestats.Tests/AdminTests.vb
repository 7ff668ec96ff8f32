Imports System.Windows.Forms
Imports Forestats

''' <summary>
''' The lists kept by the program: states, species, tree classes, prisms, slopes, practices.
''' </summary>
Public Class AdminTests

    ''' <summary>
    ''' Checks the States table as the form binds it: 64 rows in all, with the USA flag telling a
    ''' province (ON) from a state (IA).
    ''' </summary>
    <Fact>
    Public Sub StatesListShowsStatesAndProvinces()
        TestDatabase.Fresh()
        Using frm As New frmStates
            frm.Show()
            Dim dtStates As DataTable = frm.grdStates.DataSource
            Assert.Equal(64, dtStates.Rows.Count)
            Assert.Single(dtStates.Select("Abbreviation = 'ON' and USA = false"))
            Assert.Single(dtStates.Select("Abbreviation = 'IA' and USA = true"))
        End Using
    End Sub

    ''' <summary>
    ''' Drives the species form end to end: two codes are added, a duplicate is caught whatever its
    ''' case, one code is deleted and the other edited, and the table is then read back through
    ''' MainIO to check that only the edited row remains.
    ''' </summary>
    <Fact>
    Public Sub SpeciesAreAddedChangedAndDeletedFromTheForm()
        TestDatabase.Fresh()
        Using frm As New frmSpecies
            frm.Show()
            ' The code is typed in lower case. The duplicate check and the grid below both show
            ' WO, so the code is stored upper case and 'wo' clashes with 'WO'.
            AddSpecies(frm, "wo", "White Oak", "80")
            AddSpecies(frm, "AB", "Ash", "75")
            Assert.Equal("Code already present", AddSpecies(frm, "WO", "Again", "78"))
            ' Reset reloads the grid. The asserts below show the rows come back ordered by code,
            ' with AB at row 0 and WO at row 1.
            frm.itmReset.PerformClick()

            SelectRow(frm.grdSpecies, 1)
            Assert.Equal("WO", frm.txtCode.Text)
            SelectRow(frm.grdSpecies, 0)
            Assert.Equal("AB", frm.txtCode.Text)
            ' Yes is queued before the click because the delete asks for confirmation. Messages
            ' then holds that one question and nothing else.
            Dialogs.Answer("Yes")
            frm.itmDelete.PerformClick()
            Assert.Equal("Do you wish delete all information related to this record?", Dialogs.Messages.Single())

            ' With AB deleted, WO has moved up to row 0.
            SelectRow(frm.grdSpecies, 0)
            Assert.Equal("WO", frm.txtCode.Text)
            frm.txtDescription.Text = "Eastern White Oak"
            frm.cmbTaperFactor.SelectedItem = "70"
            ' An empty string from SpeciesSaveRtn means the save went through; any other text is
            ' the refusal shown to the user.
            Assert.Equal("", frm.SpeciesSaveRtn())
        End Using
        ' This is read after the form is disposed, so it shows the table as MainIO reads it again
        ' from the database.
        Dim dtSpecies As DataTable = New MainIO().SpeciesRead()
        Assert.Equal("WO", dtSpecies.Rows.Cast(Of DataRow).Single()("Code"))
        Assert.Equal("Eastern White Oak", dtSpecies.Rows(0)("Description"))
        ' The taper chosen in the list as the string "70" comes back from the lookup as the number
        ' 70.
        Assert.Equal(70, New MainIO().SpeciesTaperFactor("WO"))
        Using frm As New frmSpecies
            frm.Show()
            ' A typed taper factor must be a number; a code may hold a quote.
            frm.txtCode.Text = "O'K" : frm.txtDescription.Text = "Quoted" : frm.cmbTaperFactor.Text = "x"
            ' Only the typed taper is wrong here, so the refusal names it; the quote in the code
            ' does not stop the save once the taper is a number.
            Assert.Equal("Taper factor must be entered", frm.SpeciesSaveRtn())
            frm.cmbTaperFactor.Text = "78"
            Assert.Equal("", frm.SpeciesSaveRtn())
        End Using
        ' The quote is doubled inside the SQL literal, so this finds the row whose code is O'K and
        ' proves that the code was stored intact.
        Assert.Equal("Quoted", TestDatabase.Scalar("select Description from Species where Code = 'O''K'"))
    End Sub

    ''' <summary>
    ''' Fills the three fields and saves, returning the save routine's message, which is empty on
    ''' success. The taper is set through SelectedItem, so only a value that is among the combo
    ''' box's entries takes effect.
    ''' </summary>
    Private Shared Function AddSpecies(ByVal frm As frmSpecies, ByVal sCode As String, ByVal sDescription As String, ByVal sTaper As String) As String
        frm.txtCode.Text = sCode
        frm.txtDescription.Text = sDescription
        frm.cmbTaperFactor.SelectedItem = sTaper
        Return frm.SpeciesSaveRtn()
    End Function

    ''' <summary>
    ''' The same cycle for tree classes, plus the New path (itmCancel): unsaved edits raise a
    ''' prompt, No keeps them on screen, and Yes saves them and clears the form.
    ''' </summary>
    <Fact>
    Public Sub TreeClassesAreAddedChangedAndDeletedFromTheForm()
        TestDatabase.Fresh()
        Using frm As New frmTreeClasses
            frm.Show()
            Assert.Equal("", AddClass(frm, "saw", "Sawtimber", "10", True))
            Assert.Equal("", AddClass(frm, "CULL", "Cull", "100", False))
            ' SAW clashes with the saved 'saw', so class IDs are compared after upper-casing, as
            ' species codes are.
            Assert.Equal("Class already present", AddClass(frm, "SAW", "Again", "0", True))
            frm.itmReset.PerformClick()

            SelectRow(frm.grdTreeClasses, 1)
            Assert.Equal("SAW", frm.txtClassID.Text)
            SelectRow(frm.grdTreeClasses, 0)
            Assert.Equal("CULL", frm.txtClassID.Text)
            Dialogs.Answer("Yes")
            frm.itmDelete.PerformClick()
            ' The delete raises exactly one message, the confirmation; the class deleted is CULL
            ' at row 0.
            Assert.Single(Dialogs.Messages)

            SelectRow(frm.grdTreeClasses, 0)
            Assert.Equal("SAW", frm.txtClassID.Text)
            frm.txtDescription.Text = "Saw logs"
            frm.cmbDeduction.SelectedItem = "15"
            ' New asks before dropping the change; No keeps it on screen.
            Dialogs.Answer("No")
            ' No keeps the edited description and deduction on screen, so the following Yes still
            ' has a change to save.
            frm.itmCancel.PerformClick()
            Assert.Equal("Changes have been made.  Do you wish to save them before continuing?", Dialogs.Messages.Single())
            ' Yes saves the change, then clears the form for a new class.
            Dialogs.Answer("Yes")
            frm.itmCancel.PerformClick()
            Assert.Equal("", frm.txtClassID.Text)
        End Using
        ' One row remains, SAW, carrying the description and deduction saved through the New
        ' prompt; the deduction comes back as the Decimal 15, not as the string picked in the
        ' combo box.
        Dim dtClasses As DataTable = New MainIO().TreeClassesRead()
        Dim drClass As DataRow = dtClasses.Rows.Cast(Of DataRow).Single()
        Assert.Equal("Saw logs", drClass("Description"))
        Assert.Equal(15D, drClass("DeductionPercentage"))
        Assert.True(drClass("Timber"))
        ' SAW is the only class left, and it is flagged Timber, so it is the first key of the
        ' timber list.
        Assert.Equal("SAW", New MainIO().TreeClassesTimberList().GetKey(0))
        Using frm As New frmTreeClasses
            frm.Show()
            ' A refused save leaves no row behind, so the corrected one goes through.
            frm.txtClassID.Text = "PU" : frm.txtDescription.Text = "Pulp" : frm.cmbDeduction.Text = "150"
            ' 150 is outside 0 to 100. The message is the same text that MainIO.TreeClassesSave
            ' returns when it is called directly in the last test.
            Assert.Equal("Error during save: Please verify deduction percentages are between 0 and 100", frm.TreeClassesSaveRtn())
            Assert.Equal("", AddClass(frm, "PU", "Pulp", "15", True))
        End Using
    End Sub

    ''' <summary>
    ''' Works like AddSpecies with the Timber box added. The deduction is set through SelectedItem,
    ''' so only one of the list's entries takes effect.
    ''' </summary>
    Private Shared Function AddClass(ByVal frm As frmTreeClasses, ByVal sID As String, ByVal sDescription As String, ByVal sDeduction As String, ByVal bTimber As Boolean) As String
        frm.txtClassID.Text = sID
        frm.txtDescription.Text = sDescription
        frm.cmbDeduction.SelectedItem = sDeduction
        frm.chkTimber.Checked = bTimber
        Return frm.TreeClassesSaveRtn()
    End Function

    ''' <summary>
    ''' Practices have a single text field. Input made only of blanks is refused, and the grid lists
    ''' practices alphabetically, so Clearcut sits above Thinning.
    ''' </summary>
    <Fact>
    Public Sub PracticesAreAddedChangedAndDeletedFromTheForm()
        TestDatabase.Fresh()
        Using frm As New frmPractices
            frm.Show()
            frm.txtPractice.Text = "Thinning"
            Assert.Equal("", frm.PracticesSaveRtn())
            frm.txtPractice.Text = "Clearcut"
            Assert.Equal("", frm.PracticesSaveRtn())
            frm.txtPractice.Text = "  "
            ' Two spaces count as an empty practice, so the text is trimmed before it is checked.
            Assert.Equal("Practice must be entered", frm.PracticesSaveRtn())
            frm.itmReset.PerformClick()

            SelectRow(frm.grdPractices, 1)
            Assert.Equal("Thinning", frm.txtPractice.Text)
            SelectRow(frm.grdPractices, 0)
            Assert.Equal("Clearcut", frm.txtPractice.Text)
            Dialogs.Answer("Yes")
            ' Clearcut is deleted, which leaves Thinning as the only row.
            frm.itmDelete.PerformClick()

            SelectRow(frm.grdPractices, 0)
            Assert.Equal("Thinning", frm.txtPractice.Text)
            frm.txtPractice.Text = "Commercial thinning"
            ' New asks before dropping the change, and Yes saves it.
            Dialogs.Answer("Yes")
            ' Yes saves the rename, and New then clears the text box, as the empty field shows.
            frm.itmCancel.PerformClick()
            Assert.Equal("Changes have been made.  Do you wish to save them before continuing?", Dialogs.Messages.Single())
            Assert.Equal("", frm.txtPractice.Text)
        End Using
        Dim dtPractices As DataTable = New MainIO().PracticesRead()
        Assert.Equal("Commercial thinning", dtPractices.Rows.Cast(Of DataRow).Single()("Practice"))
        ' Looking the practice up by its new text gives 1. The Single above already shows that the
        ' rename added no second row.
        Assert.Equal(1, New MainIO().PracticesReadByPractice("Commercial thinning"))
    End Sub

    ''' <summary>
    ''' Prisms and slopes are shown as lists. This test changes the tables behind the forms and
    ''' checks that Reset reads them again.
    ''' </summary>
    <Fact>
    Public Sub PrismsAndSlopesListsShowAndReset()
        TestDatabase.Fresh()
        Using frm As New frmPrisms
            frm.Show()
            Assert.Equal(7, CType(frm.grdPrisms.DataSource, DataTable).Rows.Count)
            ' The row is deleted directly in the database, so the drop from 7 rows to 6 can only
            ' come from Reset querying the table again.
            TestDatabase.Scalar("delete from Prisms where PrismFactor = 40")
            frm.itmReset.PerformClick()
            Assert.Equal(6, CType(frm.grdPrisms.DataSource, DataTable).Rows.Count)
            ' Close must dispose the form, not just hide it.
            frm.itmClose.PerformClick()
            Assert.True(frm.IsDisposed)
        End Using
        Using frm As New frmSlopes
            frm.Show()
            Dim dtSlopes As DataTable = frm.grdSlopes.DataSource
            ' The factor stored for a slope of 100 is 1.414, and it is read as a Decimal.
            Assert.Equal(1.414D, dtSlopes.Select("Slope = 100")(0)("Factor"))
            TestDatabase.Scalar("delete from Slopes where Slope = 100")
            frm.itmReset.PerformClick()
            ' Deleting slope 100 leaves 10 rows after Reset, so the table held 11 before.
            Assert.Equal(10, CType(frm.grdSlopes.DataSource, DataTable).Rows.Count)
        End Using
        ' The lists of empty tables are empty.
        TestDatabase.Scalar("delete from Prisms; delete from Slopes; delete from TreeClasses;")
        ' Each list must come back empty, not fail, when its table has no rows. The timber and
        ' non-timber lists also read TreeClasses, so they are empty too.
        Dim oIO As New MainIO
        Assert.Equal(New Integer() {0, 0, 0, 0, 0}, New Integer() {oIO.PrismsList().Count, oIO.SlopesList().Count, oIO.TreeClassesList().Count, oIO.TreeClassesTimberList().Count, oIO.TreeClassesNonTimberList().Count})
    End Sub

    ''' <summary>
    ''' Calls the MainIO save routines directly, without the forms, so the checks they make on their
    ''' own are tested.
    ''' </summary>
    <Fact>
    Public Sub SaveRulesRefuseDuplicateAndEmptyKeys()
        TestDatabase.Fresh()
        Dim oIO As New MainIO
        Dim dtSpecies As DataTable = oIO.SpeciesRead()
        Dim drSpecies As DataRow = dtSpecies.NewRow
        drSpecies("Code") = "WO" : drSpecies("Description") = "White Oak" : drSpecies("TaperFactor") = 78
        ' The same new row is saved twice: the first save adds WO and the second is refused as a
        ' duplicate.
        Assert.Equal("", oIO.SpeciesSave("", drSpecies))
        Assert.Equal("Error during save: Code has already been used", oIO.SpeciesSave("", drSpecies))
        drSpecies("Code") = " "
        ' A blank code fails the same check as the five-character code below.
        Assert.Equal("Error during save: Please verify species codes are entered correctly", oIO.SpeciesSave("", drSpecies))
        drSpecies("Code") = "WOAK1"
        Assert.Equal("Error during save: Please verify species codes are entered correctly", oIO.SpeciesSave("", drSpecies))

        Dim drClass As DataRow = oIO.TreeClassesRead().NewRow
        drClass("ClassID") = "SAW" : drClass("Description") = "Saw" : drClass("DeductionPercentage") = 12.5D : drClass("Timber") = True
        Assert.Equal("", oIO.TreeClassesSave("", drClass))
        Assert.Equal("Error during save: Class ID has already been used", oIO.TreeClassesSave("", drClass))
        drClass("ClassID") = "PULP" : drClass("DeductionPercentage") = 100.01D
        ' A value one hundredth over 100 is already refused.
        Assert.Equal("Error during save: Please verify deduction percentages are between 0 and 100", oIO.TreeClassesSave("", drClass))

        Dim drPractice As DataRow = oIO.PracticesRead().NewRow
        drPractice("PracticeID") = 0 : drPractice("Practice") = " "
        ' A practice made only of blanks is refused here too, without any form involved.
        Assert.Equal("Practice must be enterred", oIO.PracticesSave(drPractice))
        ' Only the first WO save reached the database and no practice did, so the two counts add
        ' up to 1; count(*) comes back as a Long.
        Assert.Equal(1L, TestDatabase.Scalar("select count(*) from Species") + TestDatabase.Scalar("select count(*) from Practices"))
    End Sub

    ''' <summary>
    ''' A click on a grid row, as the forms' Click handlers take it.
    ''' </summary>
    Public Shared Sub SelectRow(ByVal grd As DataGrid, ByVal iRow As Integer)
        ' Setting CurrentCell raises no Click, so the form's private handler, whose name is built
        ' from the grid's Name, is invoked through reflection with the grid as sender.
        grd.CurrentCell = New DataGridCell(iRow, 0)
        TestDatabase.CallPrivate(grd.FindForm(), grd.Name & "_Click", grd, EventArgs.Empty)
    End Sub

End Class
