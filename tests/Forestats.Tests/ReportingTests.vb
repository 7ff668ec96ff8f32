Imports System.IO
Imports System.Windows.Forms
Imports Forestats

''' <summary>
''' Reports, export, synchronise, exit, compaction.
''' </summary>
Public Class ReportingTests

    ''' <summary>
    ''' Reads one calculated column for one tree, joining TreesCalc to Trees on both Created and
    ''' TreeID. A column whose name begins with a digit must be passed already double-quoted.
    ''' </summary>
    Private Shared Function Calc(ByVal sColumn As String, ByVal iTreeID As Integer) As Double
        Return CDbl(TestDatabase.Scalar("select c." & sColumn & " from TreesCalc c join Trees t on t.Created = c.Created and t.TreeID = c.TreeID where t.TreeID = " & iTreeID))
    End Function

    ''' <summary>
    ''' Sets the unit of measure to formula 2 before the plot is built, so that the extract computes
    ''' volumes for the known trees and the figures below follow from the plot's inputs.
    ''' </summary>
    <Fact>
    Public Sub TheExtractComputesTreeCountBasalAreaAndVolumeForAKnownPlot()
        SurveyingTests.SetUp()
        Dim oIO As New MainIO
        Dim drUnit As DataRow = oIO.UnitOfMeasureRead().Rows(0)
        drUnit("FormulaCode") = 2
        Assert.Equal("", oIO.UnitOfMeasureSave(drUnit))
        ' One plot, prism factor 10 (radius 2.75), slope 0: WO DBH 14 length 32 quantity 2 in
        ' class 1 (no deduction), RM DBH 10 length 16 quantity 1 in class 2 (20% deduction).
        SurveyingTests.BuildChain(oIO, "Smith", 1)
        Assert.True(oIO.ReportExtract())
        ' Trees per acre: 43560 / ((2.75 * DBH)^2 * pi) / 3 trees; Scribner volume for 2 and 1 logs.
        Assert.Equal(3.118138, Calc("TreeCount", 1), 6)
        ' For DBH 10: 27.5 squared is 756.25, times pi about 2375.8; 43560 / 2375.8 is about
        ' 18.335, and over 3 that is about 6.112.
        Assert.Equal(6.11155, Calc("TreeCount", 2), 6)
        Assert.Equal(349.63766, Calc("Volume", 1), 4)
        ' RM's species has taper factor 80: 3% more volume for each point over 78.
        Assert.Equal(148.52543, Calc("Volume", 2), 4)
        ' To five places, this equals 10 / 3.
        Assert.Equal(3.333334, Calc("BasalArea", 1), 5)
        ' The column name begins with a digit, so it is double-quoted in the SQL. The values equal
        ' each tree's DBH, 14 and 10.
        Assert.Equal(14.0, Calc("""2InchDiameter""", 1))
        Assert.Equal(10.0, Calc("""2InchDiameter""", 2))
        Assert.Equal(1.0, Calc("NumberOfPlots", 2))
        Assert.Equal(12.347826, Calc("TotalNo", 2), 5)
        Assert.Equal(7.0, Calc("AveDiameterBySpecies", 1), 5)
    End Sub

    ''' <summary>
    ''' Saves one tree, copies the report files beside the test host so the program can find them,
    ''' and checks that the Reports tab lists and opens them, first for every report and then for a
    ''' timber property.
    ''' </summary>
    <Fact>
    Public Sub TheReportsTabRunsTheExtractListsTheReportsAndShowsOne()
        SurveyingTests.SetUp()
        Using frm As frmMain = SurveyingTests.OpenOnTrees()
            SurveyingTests.FillTree(frm, 0, "WO", "14", "32", "1", "2", "")
            SurveyingTests.Save(frm)
            ' The reports are looked up beside the running program, here the test host.
            Dim sHost As String = Path.GetDirectoryName(Application.ExecutablePath)
            ' Only files that are not already beside the host are copied, so the Finally block
            ' deletes just what this test added and leaves any existing reports in place.
            Dim sReports As String() = Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.rpt").Where(Function(s) Not File.Exists(Path.Combine(sHost, Path.GetFileName(s)))).ToArray()
            For Each sReport As String In sReports
                File.Copy(sReport, Path.Combine(sHost, Path.GetFileName(sReport)))
            Next
            Try
                ' Selecting the tab runs the extract, which is why TreesCalc holds the one saved
                ' tree straight afterwards.
                frm.tabMain.Tabs("Report").Selected = True
                Assert.Equal(1L, TestDatabase.Scalar("select count(*) from TreesCalc"))
                Assert.Equal(9, frm.cmbReports.Items.Count)
                Assert.Contains("Board Feet By Species", frm.cmbReports.Items.Cast(Of String))
                frm.cmbReports.SelectedItem = "Comprehensive"
                frm.btnReports.PerformClick()
                ' The viewer's source is a report document loaded from Comprehensive.rpt.
                Assert.Equal("Comprehensive.rpt", Path.GetFileName(CType(frm.vwrReports.ReportSource, CrystalDecisions.CrystalReports.Engine.ReportDocument).FileName))
                Assert.True(frm.vwrReports.Visible)

                ' A timber property lists the timber layouts alone.
                SurveyingTests.AddProperty(frm, "13", "T84N", True)
                ' Row 1 is the property just added. Selecting it makes it current, and re-entering
                ' the tab then builds the report list for it.
                AdminTests.SelectRow(frm.grdProperties, 1)
                frm.tabMain.Tabs("Report").Selected = True
                Assert.Equal(New String() {"Timber_Volume"}, frm.cmbReports.Items.Cast(Of String).ToArray())
                frm.btnReports.PerformClick()
                Assert.Equal("Timber_Volume.rpt", Path.GetFileName(CType(frm.vwrReports.ReportSource, CrystalDecisions.CrystalReports.Engine.ReportDocument).FileName))
            Finally
                For Each sReport As String In sReports
                    File.Delete(Path.Combine(sHost, Path.GetFileName(sReport)))
                Next
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Builds a landowner chain with two plots, covers a cancelled folder browser and then a real
    ''' export, and reads the XML back to check the hierarchy and its relations.
    ''' </summary>
    <Fact>
    Public Sub ExportWritesEveryLandownerWithWhatLiesBelowIt()
        SurveyingTests.SetUp()
        Dim oIO As New MainIO
        SurveyingTests.BuildChain(oIO, "Smith", 2)
        Dim sFolder As String = Directory.CreateDirectory("export").FullName
        ' Cancel in the folder browser closes the export screen, and the main window goes on.
        Using frmHome As New frmMain
            frmHome.Show()
            ' DoEvents lets the main window finish showing. The later DoEvents lets the timer in
            ' Dialogs answer the folder browser.
            Application.DoEvents()
            Dialogs.Answer("Cancel")
            frmHome.itmScrnExportData.PerformClick()
            Application.DoEvents()
            Assert.Equal(New String() {"Browse For Folder"}, Dialogs.Messages)
            ' After Cancel, no export screen is left open.
            Assert.Empty(Application.OpenForms.OfType(Of frmCopying)())
        End Using
        Using frm As New frmCopying
            frm.txtLocation.Text = sFolder
            Dialogs.Answer("OK")
            frm.itmExport.PerformClick()
            Assert.Equal("Successful Export xml file to " & sFolder, Dialogs.Messages.Single())
        End Using
        ' A trailing separator is taken as well.
        Assert.True(oIO.Exporting(sFolder & "/"))
        Dim dsRead As New DataSet
        ' Reading the XML back rebuilds the tables together with the named relations used below.
        dsRead.ReadXml(Path.Combine(sFolder, "ForeSTats.xml"))
        Assert.Equal("Smith", dsRead.Tables("LandOwners").Rows(0)("Name"))
        Assert.Equal(2, dsRead.Tables("Plots").Rows.Count)
        ' Two plots with two trees each give 4 tree rows.
        Assert.Equal(4, dsRead.Tables("Trees").Rows.Count)
        Dim drPlot As DataRow = dsRead.Tables("Plots").Rows(1)
        Assert.Equal(2, drPlot.GetChildRows(dsRead.Relations("Plots_Trees")).Length)
        Assert.Equal("Oak", drPlot.GetParentRow(dsRead.Relations("Stands_Plots"))("Name"))
    End Sub

    ''' <summary>
    ''' Builds a local database with a one-plot chain and a remote one with a two-plot chain,
    ''' synchronises them, and checks both that the records match and that the later edit wins a
    ''' conflict.
    ''' </summary>
    <Fact>
    Public Sub SynchronizeMakesBothDatabasesHoldTheSameRecordsAndTheNewerChangeWins()
        SurveyingTests.SetUp()
        Dim sLocal As String = Environment.CurrentDirectory
        Dim sRemote As String = Path.Combine(sLocal, "remote")
        Directory.CreateDirectory(sRemote)
        TestDatabase.Build(Path.Combine(sRemote, "ForeSTats.mdb"))
        Dim dtLocal As Date = SurveyingTests.BuildChain(New MainIO, "Local", 1)
        ' MainIO works on ForeSTats.mdb in the current directory, so switching directories builds
        ' the second chain in the remote file.
        Environment.CurrentDirectory = sRemote
        SurveyingTests.BuildChain(New MainIO, "Remote", 2)
        ' The directory is restored before the form is used, so local again means the first
        ' database.
        Environment.CurrentDirectory = sLocal

        Using frm As New frmSynchronize
            frm.txtLocation.Text = sRemote
            ' FolderCheck is private; it returns True here because the chosen folder holds a
            ' database.
            Assert.True(TestDatabase.CallPrivate(frm, "FolderCheck"))
            Dialogs.Answer("OK")
            frm.itmSynchronize.PerformClick()
            Assert.Equal("Synchronization Completed", Dialogs.Messages.Single())
            ' Each count is the number of records copied in both directions: landowners 1 + 1 = 2,
            ' properties 2, stands 2, plots 1 + 2 = 3, and trees 2 + 4 = 6, since the one-plot
            ' chain has two trees and the two-plot chain four.
            Assert.Equal(New String() {"2", "2", "2", "3", "6"}, New String() {frm.txtLandOwnerChanges.Text, frm.txtPropertyChanges.Text, frm.txtStandChanges.Text, frm.txtPlotChanges.Text, frm.txtTreeChanges.Text})
        End Using
        Dim sRemoteDb As String = Path.Combine(sRemote, "ForeSTats.mdb")
        For Each sTable As String In New String() {"LandOwners", "Properties", "Stands", "Plots", "Trees"}
            ' Joins every row's Created and LastUpdate in a fixed order, with TreeID breaking ties
            ' among trees. Equal strings therefore mean both databases hold the same rows with the
            ' same stamps.
            Dim sSQL As String = "select group_concat(Created || '/' || LastUpdate) from (select * from " & sTable & " order by Created" & If(sTable = "Trees", ", TreeID", "") & ")"
            Assert.Equal(TestDatabase.Scalar(sSQL), TestDatabase.Scalar(sSQL, sRemoteDb))
        Next

        ' The same landowner changed on both sides: the later change is kept on both.
        TestDatabase.Scalar("update LandOwners set City = 'Local edit', LastUpdate = '2030-01-01 10:00:00' where Name = 'Local'")
        ' The remote stamp is an hour later, so the remote city wins and is copied to the local
        ' side.
        TestDatabase.Scalar("update LandOwners set City = 'Remote edit', LastUpdate = '2030-01-01 11:00:00' where Name = 'Local'", sRemoteDb)
        ' Only the local plot changed, at a still later stamp, so this change travels the other
        ' way.
        TestDatabase.Scalar("update Plots set Notes = 'Local plot edit', LastUpdate = '2030-01-01 12:00:00' where Notes = 'Plot 2'")
        Dim slCounts As SortedList = New MainIO().Synchronize(sRemoteDb)
        ' One landowner and one plot moved, in opposite directions, so each of these counts is 1.
        Assert.Equal(1, slCounts("LandOwner"))
        Assert.Equal(1, slCounts("Plot"))
        Assert.Equal("Remote edit", TestDatabase.Scalar("select City from LandOwners where Name = 'Local'"))
        Assert.Equal("Local plot edit", TestDatabase.Scalar("select Notes from Plots where LastUpdate = '2030-01-01 12:00:00'", sRemoteDb))
    End Sub

    <Fact>
    Public Sub SynchronizeUnderADayFirstDateFormatFillsAnEmptySideOnceAndThenMatchesEveryRecord()
        SurveyingTests.SetUp()
        Dim sLocal As String = Environment.CurrentDirectory
        Dim sRemote As String = Directory.CreateDirectory("remote").FullName
        Dim sRemoteDb As String = Path.Combine(sRemote, "ForeSTats.mdb")
        TestDatabase.Build(sRemoteDb)
        Environment.CurrentDirectory = sRemote
        SurveyingTests.BuildChain(New MainIO, "Remote", 2)
        ' This is set while the current directory is the remote folder, so only the remote stand
        ' has the value.
        TestDatabase.Scalar("update Stands set Acreage = 2.5")
        Environment.CurrentDirectory = sLocal
        Dim oCulture As Globalization.CultureInfo = SurveyingTests.DayFirstKeys(sRemoteDb)
        Try
            ' No answers are queued, so any message that appears is closed with No or OK and
            ' recorded; the empty Messages below proves that none appeared.
            Dialogs.Answer()
            Dim slCounts As SortedList = New MainIO().Synchronize(sRemoteDb)
            ' The local side starts empty, so the whole remote two-plot chain is copied: 1
            ' landowner, 1 property, 1 stand, 2 plots and 4 trees.
            Assert.Equal(New Object() {1, 1, 1, 2, 4}, New Object() {slCounts("LandOwner"), slCounts("Property"), slCounts("Stand"), slCounts("Plot"), slCounts("Tree")})
            slCounts = New MainIO().Synchronize(sRemoteDb)
            ' Zero on the second run shows that every record was matched rather than copied again.
            Assert.Equal(New Object() {0, 0, 0, 0, 0}, New Object() {slCounts("LandOwner"), slCounts("Property"), slCounts("Stand"), slCounts("Plot"), slCounts("Tree")})
            Assert.Empty(Dialogs.Messages)
        Finally
            ' The culture is put back even when an assert fails, so later tests run in the
            ' original format.
            Threading.Thread.CurrentThread.CurrentCulture = oCulture
        End Try
        For Each sTable As String In New String() {"LandOwners", "Properties", "Stands", "Plots", "Trees"}
            Dim sSQL As String = "select count(*) || '/' || group_concat(Created) from " & sTable
            Assert.Equal(TestDatabase.Scalar(sSQL, sRemoteDb), TestDatabase.Scalar(sSQL))
        Next
        ' The remote acreage of 2.5 arrives as 2.5.
        Assert.Equal(2.5, TestDatabase.Scalar("select Acreage from Stands"))
    End Sub

    ''' <summary>
    ''' FolderCheck passes a folder once it finds a database there, but a database whose Version row
    ''' holds another value fails at synchronisation. After that failure, the same form still
    ''' accepts a good folder.
    ''' </summary>
    <Fact>
    Public Sub SynchronizeRefusesAFolderWithoutADatabaseAndADatabaseOfAnotherVersion()
        SurveyingTests.SetUp()
        Dim sRemote As String = Directory.CreateDirectory("remote").FullName
        Dim sGood As String = Directory.CreateDirectory("good").FullName
        TestDatabase.Build(Path.Combine(sGood, "ForeSTats.mdb"))
        Using frm As New frmSynchronize
            frm.txtLocation.Text = sRemote
            Assert.False(TestDatabase.CallPrivate(frm, "FolderCheck"))
            TestDatabase.Build(Path.Combine(sRemote, "ForeSTats.mdb"))
            ' Changing the stored version marks the database as belonging to a different version.
            TestDatabase.Scalar("update Version set Version = '2.020'", Path.Combine(sRemote, "ForeSTats.mdb"))
            Assert.True(TestDatabase.CallPrivate(frm, "FolderCheck"))
            Dialogs.Answer("OK")
            frm.itmSynchronize.PerformClick()
            Assert.Equal("Error with Synchronization", Dialogs.Messages.Single())
            ' A good folder chosen next in the same form is synchronised.
            frm.txtLocation.Text = sGood
            Assert.True(TestDatabase.CallPrivate(frm, "FolderCheck"))
            Dialogs.Answer("OK")
            frm.itmSynchronize.PerformClick()
            Assert.Equal("Synchronization Completed", Dialogs.Messages.Single())
        End Using
    End Sub

    ''' <summary>
    ''' Editing a landowner's city leaves unsaved changes. Yes at the exit prompt means cancel the
    ''' exit, so the program stays open with the record intact.
    ''' </summary>
    <Fact>
    Public Sub ExitWithUnsavedChangesAsksFirstAndYesKeepsTheProgramOpen()
        SurveyingTests.SetUp()
        Using frm As frmMain = SurveyingTests.OpenWithLandOwner("Smith Farm")
            frm.txtLOCity.Text = "Boone"
            Dialogs.Answer("Yes")
            frm.itmExit.PerformClick()
            Assert.Equal("Changes have been made.  Would you like to cancel the exit?", Dialogs.Messages.Single())
            Assert.False(frm.IsDisposed)
            Assert.Equal("Smith Farm", frm.txtLOName.Text)
            ' Closing the window asks the same, and Yes keeps it open.
            Dialogs.Answer("Yes")
            ' Close goes through the same check, and Yes cancels the closing, so the form stays
            ' visible.
            frm.Close()
            Assert.Equal("Changes have been made.  Would you like to cancel the exit?", Dialogs.Messages.Single())
            Assert.True(frm.Visible)
        End Using
    End Sub

    ''' <summary>
    ''' Compacts a database holding one chain and checks that the data and the stored lists survive,
    ''' then runs the compactor in an empty folder, where it must return False.
    ''' </summary>
    <Fact>
    Public Sub CompactionKeepsTheDataAndReportsFailureWithoutADatabase()
        SurveyingTests.SetUp()
        SurveyingTests.BuildChain(New MainIO, "Smith", 1)
        Using frm As New ForeSTatsCompaction.CompactForeSTats
            frm.Show()
            ' Yes confirms the compaction and OK closes the result box, so Messages(1), the second
            ' message, is the result.
            Dialogs.Answer("Yes", "OK")
            frm.btnCompact.PerformClick()
            Assert.Equal("Compaction completed successfully", Dialogs.Messages(1))
        End Using
        ' No Compact.mdb is left in the folder afterwards.
        Assert.False(File.Exists("Compact.mdb"))
        ' The chain's two trees and the 64 states are still there after compaction.
        Assert.Equal(2L, TestDatabase.Scalar("select count(*) from Trees"))
        Assert.Equal(64L, TestDatabase.Scalar("select count(*) from States"))

        Environment.CurrentDirectory = Directory.CreateDirectory("empty").FullName
        Using frm As New ForeSTatsCompaction.CompactForeSTats
            ' The folder holds no database, so CompactDatabase reports failure by returning False.
            Assert.False(frm.CompactDatabase())
        End Using
    End Sub

End Class
