' Stand-in for System.Management (WMI), which Mono does not implement. It answers the one query
' the program makes, "select * from Win32_OperatingSystem", with one object whose SerialNumber is
' this machine's id from /etc/machine-id. It makes no licence key valid.
Imports System.IO

Namespace System.Management

    Public Class ManagementObjectSearcher
        Implements IDisposable

        Private ReadOnly sQuery As String

        Public Sub New(ByVal queryString As String)
            sQuery = queryString
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Dim oResult As New ManagementObjectCollection
            If sQuery.Trim().EndsWith("Win32_OperatingSystem", StringComparison.OrdinalIgnoreCase) Then
                Dim oSystem As New ManagementObject
                oSystem.Properties("SerialNumber") = If(File.Exists("/etc/machine-id"), File.ReadAllText("/etc/machine-id").Trim(), Environment.MachineName)
                oResult.Add(oSystem)
            End If
            Return oResult
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class ManagementObjectCollection
        Inherits List(Of ManagementObject)
    End Class

    Public Class ManagementObject
        Implements IDisposable

        Friend ReadOnly Properties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                Return Properties(propertyName)
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
