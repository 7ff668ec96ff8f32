Imports System.Windows.Forms
Imports Forestats

''' <summary>
''' Setting up: EULA, licensing, about, surveyor, unit of measure.
''' </summary>
Public Class SetupTests

    ''' <summary>
    ''' Starts from a database without an accepted EULA. The setup icons stay hidden until the
    ''' agreement is accepted, and accepting it records today both as the EULA date and as the
    ''' trial's install date.
    ''' </summary>
    <Fact>
    Public Sub AcceptingTheEULAStartsTheTrialAndShowsTheSetupIcons()
        TestDatabase.Fresh(False)
        Using frm As New frmMain, frmAgreement As New frmEULA
            frm.Show()
            Application.DoEvents()
            Assert.False(frm.pctSurveyor.Visible)
            Assert.False(frm.pctLandOwners.Visible)

            frmAgreement.Show()
            Assert.True(frmAgreement.btnAccept.Visible)
            frmAgreement.btnAccept.PerformClick()
            ' The accept button hides itself once it has been pressed.
            Assert.False(frmAgreement.btnAccept.Visible)
            Assert.Equal(Today, New MainIO().EULAAccepted().Date)
            ' InstallDate comes back as text in the current culture's short date format.
            Assert.Equal(Today.ToShortDateString, New MainIO().LicenseInfo()("InstallDate"))

            ' Coming back to the main window re-runs its checks: the trial has begun, and only the
            ' set-up screens still missing are offered.
            TestDatabase.CallPrivate(frm, "frmMain_Activated", frm, EventArgs.Empty)
            Assert.True(frm.pctSurveyor.Visible)
            Assert.True(frm.pctUnitOfMeasure.Visible)
            Assert.False(frm.pctLandOwners.Visible)
        End Using
    End Sub

    ''' <summary>
    ''' A wrong key is stored in License but changes neither the trial message nor the validity
    ''' flag.
    ''' </summary>
    <Fact>
    Public Sub AWrongLicenceKeyIsSavedButLeavesTheTrialAsItWas()
        TestDatabase.Fresh()
        Using frm As New frmLicensing
            frm.Show()
            Assert.Equal(Today.ToShortDateString, frm.txtInstallationDate.Text)
            ' The local id shown is the SerialNumber that ManagementObjectSearcher reads from
            ' /etc/machine-id, trimmed and with its dashes dropped.
            Assert.Equal(IO.File.ReadAllText("/etc/machine-id").Trim().Replace("-", ""), frm.txtLocal.Text)
            ' A fresh database has a 60-day trial that starts today.
            Assert.Equal("60 days left on trial", frm.lblLicensed.Text)
            frm.txtKeycode.Text = "12345"
            frm.btnCheck.PerformClick()
            Assert.Equal("60 days left on trial", frm.lblLicensed.Text)
            ' The check button stays visible so that another key can be tried.
            Assert.True(frm.btnCheck.Visible)
        End Using
        ' The key is saved as typed even though it is not valid.
        Assert.Equal("12345", TestDatabase.Scalar("select Keycode from License"))
        Assert.False(CBool(New MainIO().LicenseInfo()("ValidKey")))
    End Sub

    ''' <summary>
    ''' The label shows the shared version constant. Clicking the message label raises a box, which
    ''' is checked by its opening words and answered with OK.
    ''' </summary>
    <Fact>
    Public Sub AboutShowsTheVersion()
        TestDatabase.Fresh()
        Using frm As New frmAbout
            frm.Show()
            Assert.Equal("Version " & MainIO.sVersion, frm.lblVersion.Text)
            Dialogs.Answer("OK")
            ' The Click handler is private, so it is called through reflection with the label as
            ' sender.
            TestDatabase.CallPrivate(frm, "lblMsg_Click", frm.lblMsg, EventArgs.Empty)
            Assert.StartsWith("Everyone brings out the choice wine", Dialogs.Messages.Single())
        End Using
    End Sub

    ''' <summary>
    ''' Saves a surveyor through the form, reopens the form to check that the fields load, and reads
    ''' the state back through MainIO.
    ''' </summary>
    <Fact>
    Public Sub SurveyorIsSavedFromTheFormAndReadBack()
        TestDatabase.Fresh()
        Using frm As New frmSurveyor
            frm.Show()
            frm.txtLastName.Text = "Doe"
            frm.txtFirstName.Text = "Jane"
            frm.txtAddr1.Text = "1 Main St"
            frm.txtCity.Text = "Ames"
            ' The state is picked in the combo box; when the form is reopened it appears in
            ' txtState.
            frm.cmbStates.SelectedItem = "IA"
            frm.txtPostalCode.Text = "50010"
            frm.txtPhone.Text = "5155551234"
            frm.txtEMail.Text = "jane@example.com"
            ' SaveRtn is private and returns True when the save succeeds.
            Assert.True(TestDatabase.CallPrivate(frm, "SaveRtn"))
        End Using
        Using frm As New frmSurveyor
            frm.Show()
            Assert.Equal("Doe", frm.txtLastName.Text)
            Assert.Equal("IA", frm.txtState.Text)
            ' Ten digits typed without separators come back formatted as 3-3-4.
            Assert.Equal("515-555-1234", frm.txtPhone.Text)
        End Using
        Assert.Equal("IA", New MainIO().SurveyorState())
    End Sub

    ''' <summary>
    ''' Each case breaks one field of an otherwise valid surveyor. The message only has to contain
    ''' the given words, and nothing may reach the Surveyor table.
    ''' </summary>
    <Theory>
    <InlineData("LastName", " ", "last name")>
    <InlineData("FirstName", "", "fist name")>
    <InlineData("AddressLine1", "", "first line of address")>
    <InlineData("City", "", "city")>
    <InlineData("State", "Iowa", "state is entered")>
    <InlineData("PostalCode", "5001A", "postal code is entered correctly")>
    <InlineData("PostalCode", "50010+1234", "postal code is entered correctly")>
    <InlineData("PostalCode", "500", "zip or postal codes")>
    <InlineData("Phone", "", "phone number")>
    <InlineData("EMailAddress", "", "e-mail is entered")>
    <InlineData("EMailAddress", "jane.example.com", "e-mail is entered correctly")>
    Public Sub SurveyorChecksRefuseEachMissingOrMalformedField(ByVal sField As String, ByVal sValue As String, ByVal sMessage As String)
        TestDatabase.Fresh()
        Dim oIO As New MainIO
        Dim drSurveyor As DataRow = ValidSurveyor(oIO)
        drSurveyor(sField) = sValue
        Assert.Contains(sMessage, oIO.SurveyorSave(drSurveyor))
        ' A refused save writes no row.
        Assert.Equal(0L, TestDatabase.Scalar("select count(*) from Surveyor"))
    End Sub

    ''' <summary>
    ''' A ZIP+4 code and a Canadian code written in lower case with a space are both accepted. The
    ''' stored code is upper-cased, so k1a 0b1 becomes K1A 0B1.
    ''' </summary>
    <Theory>
    <InlineData("IA", "50010-1234")>
    <InlineData("ON", "k1a 0b1")>
    Public Sub SurveyorAcceptsZipPlusFourAndCanadianPostalCodes(ByVal sState As String, ByVal sPostalCode As String)
        TestDatabase.Fresh()
        Dim oIO As New MainIO
        Dim drSurveyor As DataRow = ValidSurveyor(oIO)
        drSurveyor("State") = sState
        drSurveyor("PostalCode") = sPostalCode
        Assert.Equal("", oIO.SurveyorSave(drSurveyor))
        Assert.Equal(UCase(sPostalCode), TestDatabase.Scalar("select PostalCode from Surveyor"))
    End Sub

    <Fact>
    Public Sub ACanadianPostalCodeIsRefusedForAProvinceWhenMalformed()
        TestDatabase.Fresh()
        Dim oIO As New MainIO
        Dim drSurveyor As DataRow = ValidSurveyor(oIO)
        drSurveyor("State") = "ON"
        drSurveyor("PostalCode") = "50010"
        ' A five-digit ZIP is refused for a province, so the postal format that is checked follows
        ' the state.
        Assert.Contains("zip or postal codes", oIO.SurveyorSave(drSurveyor))
    End Sub

    ''' <summary>
    ''' Starts from row 0 of SurveyorRead, which is there even when no surveyor has been saved, and
    ''' fills every field with a value the checks accept.
    ''' </summary>
    Private Shared Function ValidSurveyor(ByVal oIO As MainIO) As DataRow
        Dim drSurveyor As DataRow = oIO.SurveyorRead().Rows(0)
        drSurveyor("LastName") = "Doe"
        drSurveyor("FirstName") = "Jane"
        drSurveyor("AddressLine1") = "1 Main St"
        drSurveyor("City") = "Ames"
        drSurveyor("State") = "IA"
        drSurveyor("PostalCode") = "50010"
        drSurveyor("Phone") = "515-555-1234"
        drSurveyor("EMailAddress") = "jane@example.com"
        Return drSurveyor
    End Function

    ''' <summary>
    ''' List index 4 is saved as formula code 5, one more than the index, and the main title then
    ''' names that formula.
    ''' </summary>
    <Fact>
    Public Sub UnitOfMeasureIsSavedAndTheMainTitleFollows()
        TestDatabase.Fresh()
        Using frm As New frmUnitOfMeasure
            frm.Show()
            frm.lstFormula.SelectedIndex = 4
            frm.chkMetric.Checked = True
            ' Coming back to the window, as after a message, keeps the unsaved choice.
            TestDatabase.CallPrivate(frm, "frmUnitOfMeasure_Activated", frm, EventArgs.Empty)
            ' Saving after the Activated call shows that the call did not reload the stored
            ' settings over the unsaved choice.
            frm.itmSave.PerformClick()
        End Using
        Dim drUnit As DataRow = New MainIO().UnitOfMeasureRead().Rows(0)
        Assert.Equal(5, drUnit("FormulaCode"))
        Assert.True(drUnit("Metric"))
        Assert.Equal("ForeSTats - Scribner Sampling using Mesavage & Girard (12-ft Logs)", New MainIO().UnitOfMeasureTitle())
        ' Without a database the plain title is used.
        Environment.CurrentDirectory = IO.Directory.CreateDirectory("empty").FullName
        ' In a folder with no database, the title falls back to the plain name instead of failing.
        Assert.Equal("ForeSTats", New MainIO().UnitOfMeasureTitle())
    End Sub

    ''' <summary>
    ''' Saves a display name and two volumes, reopens the form to check them, and shows that a save
    ''' the database refuses changes nothing.
    ''' </summary>
    <Fact>
    Public Sub UserDefinedVolumesAreSavedAndReadBack()
        TestDatabase.Fresh()
        Using frm As New frmUnitofMeasureUserDefined
            frm.Show()
            frm.txtDisplayUnitOfMeasure.Text = "Local Scale"
            ' The volume boxes are reached by position in the form's Controls collection, at 56
            ' and 57.
            frm.Controls(56).Text = "12"
            frm.Controls(57).Text = "34"
            frm.itmSave.PerformClick()
        End Using
        ' Formula code 7 takes the user-defined display name, so the title uses the name typed
        ' above.
        Assert.Equal("ForeSTats - Local Scale", TitleFor(7))
        Using frm As New frmUnitofMeasureUserDefined
            frm.Show()
            Assert.Equal("12", frm.Controls(56).Text)
            Assert.Equal("34", frm.Controls(57).Text)
        End Using
        ' After the save the table holds 1050 volume rows, not just the two that were filled in.
        Assert.Equal(1050L, TestDatabase.Scalar("select count(*) from UnitOfMeasureUserDefined"))
        ' A row the database refuses leaves the saved volumes as they were.
        Dim oIO As New MainIO
        Dim dtVolumes As DataTable = oIO.UnitOfMeasureUserDefinedRead()
        ' The database refuses a null volume: the error begins with the code checked below, and
        ' the unchanged count shows that no part of the save was kept.
        dtVolumes.Rows(0)("Volume") = DBNull.Value
        Assert.StartsWith("Internal Error (340)", oIO.UnitOfMeasureUserDefinedSave(dtVolumes))
        Assert.Equal(1050L, TestDatabase.Scalar("select count(*) from UnitOfMeasureUserDefined"))
    End Sub

    ''' <summary>
    ''' Saves the given formula code into the unit of measure and returns the resulting title; the
    ''' save's own message is not checked.
    ''' </summary>
    Private Shared Function TitleFor(ByVal iFormula As Integer) As String
        Dim oIO As New MainIO
        Dim drUnit As DataRow = oIO.UnitOfMeasureRead().Rows(0)
        drUnit("FormulaCode") = iFormula
        oIO.UnitOfMeasureSave(drUnit)
        Return oIO.UnitOfMeasureTitle()
    End Function

End Class
