Imports System.Windows.Forms
Imports Forestats

Public Class StartTests

    <Fact>
    Public Sub MainWindowOpensOnHomeWithTitleAndSavedGeometry()
        TestDatabase.Fresh()
        Dim oIO As New MainIO
        Dim drUnit As DataRow = oIO.UnitOfMeasureRead().Rows(0)
        drUnit("FormulaCode") = 2
        Assert.Equal("", oIO.UnitOfMeasureSave(drUnit))
        Dim drLicense As DataRow = oIO.LicenseRead().Rows(0)
        drLicense("Resolution") = "900,700"
        drLicense("Location") = "10,20"
        Assert.Equal("", oIO.LicenseSave(drLicense))

        Using frm As New frmMain
            frm.Show()
            Application.DoEvents()
            Assert.Equal("ForeSTats - Scribner Sampling using Mesavage & Girard (16-ft Logs)", frm.Text)
            Assert.True(frm.tabMain.Tabs("Home").Selected)
            Assert.Equal(New Drawing.Size(900, 700), frm.Size)
            Assert.Equal(10, frm.Top)
            Assert.Equal(20, frm.Left)
            frm.Width = 1000
        End Using
        Assert.Equal("1000,700", New MainIO().LicenseInfo()("Resolution"))
        Using frm As New frmMain
            frm.Show()
            Application.DoEvents()
            Assert.Equal(1000, frm.Width)
        End Using
    End Sub

End Class
