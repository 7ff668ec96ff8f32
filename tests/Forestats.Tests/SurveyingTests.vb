Imports System.Threading
Imports System.Windows.Forms
Imports Forestats

''' <summary>
''' Jobs 13 to 17: landowners, properties, stands, plots and trees, on frmMain's tabs.
''' </summary>
Public Class SurveyingTests

    ''' <summary>
    ''' A database with the trial begun, the surveyor and unit of measure set up, and species, tree
    ''' classes and a practice entered.
    ''' </summary>
    Public Shared Sub SetUp()
        TestDatabase.Fresh()
        Dim oIO As New MainIO
        Dim drUnit As DataRow = oIO.UnitOfMeasureRead().Rows(0)
        Assert.Equal("", oIO.UnitOfMeasureSave(drUnit))
        Dim drSurveyor As DataRow = oIO.SurveyorRead().Rows(0)
        For Each sField As String In New String() {"LastName", "FirstName", "AddressLine1", "City"}
            drSurveyor(sField) = "X"
        Next
        drSurveyor("State") = "IA" : drSurveyor("PostalCode") = "50010" : drSurveyor("Phone") = "515-555-1234" : drSurveyor("EMailAddress") = "x@example.com"
        Assert.Equal("", oIO.SurveyorSave(drSurveyor))
        For Each oSpecies As Object() In New Object()() {New Object() {"WO", 78}, New Object() {"RM", 80}}
            Dim drSpecies As DataRow = oIO.SpeciesRead().NewRow
            drSpecies("Code") = oSpecies(0) : drSpecies("Description") = oSpecies(0) : drSpecies("TaperFactor") = oSpecies(1)
            Assert.Equal("", oIO.SpeciesSave("", drSpecies))
        Next
        For Each oClass As Object() In New Object()() {New Object() {"1", 0D, False}, New Object() {"2", 20D, False}, New Object() {"SAW", 10D, True}, New Object() {"PULP", 0D, True}}
            Dim drClass As DataRow = oIO.TreeClassesRead().NewRow
            drClass("ClassID") = oClass(0) : drClass("Description") = oClass(0) : drClass("DeductionPercentage") = oClass(1) : drClass("Timber") = oClass(2)
            Assert.Equal("", oIO.TreeClassesSave("", drClass))
        Next
        Dim drPractice As DataRow = oIO.PracticesRead().NewRow
        drPractice("PracticeID") = 0 : drPractice("Practice") = "Thinning"
        Assert.Equal("", oIO.PracticesSave(drPractice))
    End Sub

    ''' <summary>
    ''' Opens the main window and saves a landowner on its tab, as a user does.
    ''' </summary>
    Public Shared Function OpenWithLandOwner(ByVal sName As String) As frmMain
        Dim frm As New frmMain
        frm.Show()
        Application.DoEvents()
        frm.tabMain.Tabs("LandOwner").Selected = True
        FillLandOwner(frm, sName)
        Save(frm)
        Return frm
    End Function

    Private Shared Sub FillLandOwner(ByVal frm As frmMain, ByVal sName As String)
        frm.txtLOName.Text = sName
        frm.txtLOAddr1.Text = "1 Farm Rd"
        frm.txtLOCity.Text = "Ames"
        frm.cmbLOStates.SelectedItem = "IA"
        frm.txtLOPostalCode.Text = "50010"
        frm.txtLOPhone.Text = "5155550000"
    End Sub

    ''' <summary>
    ''' Menu Save; any message it raises fails the test.
    ''' </summary>
    Public Shared Sub Save(ByVal frm As frmMain)
        Dialogs.Answer()
        frm.itmSave.PerformClick()
        Assert.Empty(Dialogs.Messages)
        ' Created is the key of every record, kept to the second.
        Thread.Sleep(1100)
    End Sub

    <Fact>
    Public Sub LandOwnersAreAddedPickedChangedSearchedAndDeleted()
        SetUp()
        ' Under Mono a grid bound to an empty table stops following its current row once a row is
        ' added to it, so the first landowner is entered in a window of its own.
        Using frm As frmMain = OpenWithLandOwner("Smith Farm")
            Assert.True(IsDate(frm.txtLOCreated.Text))
            Assert.True(frm.tabMain.Tabs("Property").Enabled)
        End Using
        Using frm As frmMain = OpenWithLandOwner("Jones Woods")
            Assert.Equal(2, CType(frm.grdLandOwners.DataSource, DataTable).Rows.Count)
            frm.itmCancel.PerformClick()
            Assert.Equal("", frm.txtLOName.Text)
            Dialogs.Answer()
            frm.itmSave.PerformClick()
            Assert.Equal("Name must be entered", Dialogs.Messages.Single())

            AdminTests.SelectRow(frm.grdLandOwners, 1)
            Assert.Equal("Smith Farm", frm.txtLOName.Text)
            frm.txtLOCity.Text = "Boone"
            Save(frm)
            Assert.Equal("Boone", TestDatabase.Scalar("select City from LandOwners where Name = 'Smith Farm'"))

            frm.itmCancel.PerformClick()
            frm.txtLOName.Text = "smi"
            frm.btnLOSearch.PerformClick()
            Assert.Equal("Smith Farm", CType(frm.grdLandOwners.DataSource, DataTable).Rows.Cast(Of DataRow).Single()("Name"))
            frm.txtLOName.Text = ""
            frm.btnLOSearch.PerformClick()

            AdminTests.SelectRow(frm.grdLandOwners, 0)
            Assert.Equal("Jones Woods", frm.txtLOName.Text)
            Dialogs.Answer("Yes")
            frm.itmDelete.PerformClick()
            Assert.Equal("Do you wish delete all information related to this record?", Dialogs.Messages.Single())
        End Using
        Assert.Equal("Smith Farm", TestDatabase.Scalar("select group_concat(Name) from LandOwners"))
    End Sub

End Class
