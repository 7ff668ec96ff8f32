Imports System.Windows.Forms
Imports Forestats

Public Class StartTests

    <Fact>
    Public Sub MainWindowOpensOnHomeWithTitleAndSavedGeometry()
        ' Starts from an empty test database, so the unit and license rows changed below are the
        ' only settings in play.
        TestDatabase.Fresh()
        Dim oIO As New MainIO
        Dim drUnit As DataRow = oIO.UnitOfMeasureRead().Rows(0)
        ' The title asserted after the form opens is the one this FormulaCode value produces. An
        ' empty string from any Save call means success; any other text is the error.
        drUnit("FormulaCode") = 2
        Assert.Equal("", oIO.UnitOfMeasureSave(drUnit))
        Dim drLicense As DataRow = oIO.LicenseRead().Rows(0)
        ' Resolution is stored as "width,height" and Location as two numbers. The asserts show
        ' that Location's first number becomes Top and its second Left, so "10,20" gives Top 10
        ' and Left 20.
        drLicense("Resolution") = "900,700"
        drLicense("Location") = "10,20"
        Assert.Equal("", oIO.LicenseSave(drLicense))

        Using frm As New frmMain
            frm.Show()
            ' DoEvents lets the form's load and show handlers run before the asserts read its
            ' state.
            Application.DoEvents()
            Assert.Equal("ForeSTats - Scribner Sampling using Mesavage & Girard (16-ft Logs)", frm.Text)
            Assert.True(frm.tabMain.Tabs("Home").Selected)
            Assert.Equal(New Drawing.Size(900, 700), frm.Size)
            Assert.Equal(10, frm.Top)
            Assert.Equal(20, frm.Left)
            ' The width is changed inside the Using block. Closing the form writes the size back,
            ' so after the block the license row reads "1000,700".
            frm.Width = 1000
        End Using
        Assert.Equal("1000,700", New MainIO().LicenseInfo()("Resolution"))
        ' A second window reads the stored size again, showing that the new width lasts past a
        ' restart.
        Using frm As New frmMain
            frm.Show()
            Application.DoEvents()
            Assert.Equal(1000, frm.Width)
        End Using
    End Sub


    <Fact>
    Public Sub TabsMoveAsAllowedAndUnsavedChangesCanKeepTheUserOnTheTab()
        SurveyingTests.SetUp()
        Using frm As New frmMain
            frm.Show()
            Application.DoEvents()
            ' The lower screens are closed until a landowner is chosen.
            frm.itmScrnProperties.PerformClick()
            Assert.True(frm.tabMain.Tabs("Home").Selected)
            ' The picture box's click handler is private, so it is invoked by reflection. It moves
            ' the user to the LandOwner tab.
            TestDatabase.CallPrivate(frm, "pctLandOwners_Click", frm.pctLandOwners, EventArgs.Empty)
            Assert.True(frm.tabMain.Tabs("LandOwner").Selected)
            ' Property stays disabled until a landowner has been saved or picked.
            Assert.False(frm.tabMain.Tabs("Property").Enabled)

            frm.txtLOName.Text = "Unsaved"
            ' Dialogs.Answer sets the reply given to the prompts that follow. Answering "Yes" to
            ' the unsaved-changes question cancels the move, so LandOwner stays selected.
            Dialogs.Answer("Yes")
            frm.tabMain.Tabs("Home").Selected = True
            Assert.Equal("Changes have been made.  Would you like to cancel moving to a new screen?", Dialogs.Messages.Single())
            Assert.True(frm.tabMain.Tabs("LandOwner").Selected)
            Dialogs.Answer("No")
            ' With "No" as the answer, the changed name no longer holds the user, and the Home tab
            ' can be selected.
            frm.itmScrnLandOwners.PerformClick()
            frm.tabMain.Tabs("Home").Selected = True
            Assert.True(frm.tabMain.Tabs("Home").Selected)
        End Using
    End Sub

    <Theory>
    <InlineData(60, True, "0 days left on trial")>
    <InlineData(61, False, "Trial license has expired")>
    Public Sub TheTrialLastsSixtyDaysFromTheEULA(ByVal iDaysAgo As Integer, ByVal bScreens As Boolean, ByVal sLicensed As String)
        SurveyingTests.SetUp()
        ' Accepted is written as "yyyy-MM-dd 08:00:00" text. With 60 days back the trial shows 0
        ' days left; with 61 it has expired.
        TestDatabase.Scalar("update EULA set Accepted = '" & Today.AddDays(-iDaysAgo).ToString("yyyy-MM-dd") & " 08:00:00'")
        Using frm As New frmMain
            frm.Show()
            Application.DoEvents()
            ' The landowner picture and the LandOwner tab are shown only while the license allows
            ' it.
            Assert.Equal(bScreens, frm.pctLandOwners.Visible)
            Assert.Equal(bScreens, frm.tabMain.Tabs("LandOwner").Enabled)
        End Using
        Using frm As New frmLicensing
            frm.Show()
            Assert.Equal(sLicensed, frm.lblLicensed.Text)
        End Using
    End Sub

End Class
