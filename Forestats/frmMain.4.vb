#Region "Imports"
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Security.Cryptography.HashAlgorithm
Imports System.Security.Cryptography
Imports ADODB
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.Win32
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.Shared
Imports Forestats.modApplicationVariables

#End Region

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

End Class
