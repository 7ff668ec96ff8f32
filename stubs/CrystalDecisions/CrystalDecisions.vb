' Stand-in for Crystal Reports (CrystalDecisions), a report renderer that is not rebuilt here.
' ReportDocument keeps the name of the report file it loads, its database tables take the log-on
' information the program applies, and the viewer shows which report it was given.
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms

Namespace CrystalDecisions.Shared

    Public Enum OpenReportMethod
        OpenReportByDefault = 0
    End Enum

    Public Class ConnectionInfo
        Public DatabaseName As String = ""
        Public ServerName As String = ""
        Public UserID As String = ""
        Public Password As String = ""
    End Class

    Public Class TableLogOnInfo
        Private ReadOnly oConnectionInfo As New ConnectionInfo

        Public ReadOnly Property ConnectionInfo() As ConnectionInfo
            Get
                Return oConnectionInfo
            End Get
        End Property
    End Class

End Namespace

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument
        Private sFileName As String = ""
        Private ReadOnly oDatabase As New Database

        Public ReadOnly Property FileName() As String
            Get
                Return sFileName
            End Get
        End Property

        Public ReadOnly Property Database() As Database
            Get
                Return oDatabase
            End Get
        End Property

        Public Sub Load(ByVal filename As String, ByVal openMethod As CrystalDecisions.Shared.OpenReportMethod)
            If Not File.Exists(filename) Then Throw New FileNotFoundException("Load report failed.", filename)
            sFileName = filename
            oDatabase.Tables.Clear()
            ' Every loaded report gets exactly one table with empty log-on information, not the
            ' tables the report file defines as in Crystal Reports.
            oDatabase.Tables.Add(New Table)
        End Sub
    End Class

    Public Class Database
        Public ReadOnly Tables As New List(Of Table)
    End Class

    Public Class Table
        Private ReadOnly oLogOnInfo As New CrystalDecisions.Shared.TableLogOnInfo
        Private oApplied As CrystalDecisions.Shared.TableLogOnInfo

        Public ReadOnly Property LogOnInfo() As CrystalDecisions.Shared.TableLogOnInfo
            Get
                Return If(oApplied, oLogOnInfo)
            End Get
        End Property

        Public Sub ApplyLogOnInfo(ByVal logonInfo As CrystalDecisions.Shared.TableLogOnInfo)
            oApplied = logonInfo
        End Sub
    End Class

End Namespace

Namespace CrystalDecisions.Windows.Forms

    Public Class CrystalReportViewer
        Inherits System.Windows.Forms.Control

        Public ActiveViewIndex As Integer
        Public ShowCloseButton As Boolean
        Public ShowRefreshButton As Boolean
        Private oReportSource As Object
        Private ReadOnly lblReport As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}

        Public Sub New()
            Controls.Add(lblReport)
        End Sub

        Public Property ReportSource() As Object
            Get
                Return oReportSource
            End Get
            Set(ByVal value As Object)
                oReportSource = value
                RefreshReport()
            End Set
        End Property

        Public Sub RefreshReport()
            Dim oDocument As CrystalDecisions.CrystalReports.Engine.ReportDocument = TryCast(oReportSource, CrystalDecisions.CrystalReports.Engine.ReportDocument)
            If oDocument Is Nothing OrElse oDocument.FileName.Length = 0 Then
                lblReport.Text = ""
            Else
                lblReport.Text = "Report " & Path.GetFileNameWithoutExtension(oDocument.FileName)
            End If
        End Sub

        ''' <summary>
        ''' This has an empty body, so the zoom level is ignored, unlike the real viewer, which
        ''' rescales the shown report.
        ''' </summary>
        Public Sub Zoom(ByVal ZoomLevel As Integer)
        End Sub
    End Class

End Namespace
