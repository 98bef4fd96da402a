' Stand-in for System.ServiceProcess, whose ServiceController Mono leaves unimplemented. It works on
' the service table of the System.Management stand-in: stopping a service ends its process and
' sets its ProcessId to 0, as Windows shows a stopped service.
Imports System.Management

Namespace System.ServiceProcess

    Public Enum ServiceControllerStatus
        Stopped = 1
        Running = 4
    End Enum

    Public Class ServiceController
        Inherits ComponentModel.Component
        Private ReadOnly serviceName As String

        ''' <summary>
        ''' Takes the service's name or its display name.
        ''' </summary>
        Public Sub New(ByVal name As String)
            serviceName = name
        End Sub

        Private Function Find(ByVal table As List(Of String())) As String()
            Dim row As String() = table.FirstOrDefault(Function(r) String.Equals(r(0), serviceName, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(r(1), serviceName, StringComparison.OrdinalIgnoreCase))
            If row Is Nothing Then Throw New InvalidOperationException("Service " & serviceName & " was not found on computer '.'.")
            Return row
        End Function

        Public ReadOnly Property Status As ServiceControllerStatus
            Get
                Dim pid As String = Find(ServiceTable.Rows())(3)
                Return If(pid <> "0" AndAlso Directory.Exists("/proc/" & pid), ServiceControllerStatus.Running, ServiceControllerStatus.Stopped)
            End Get
        End Property

        Public Sub [Stop]()
            Dim table As List(Of String()) = ServiceTable.Rows()
            Dim row As String() = Find(table)
            If row(3) = "0" Then Throw New InvalidOperationException("Cannot stop " & serviceName & " service on computer '.'.")
            Process.GetProcessById(CInt(row(3))).Kill()
            row(3) = "0"
            ServiceTable.Save(table)
        End Sub
    End Class
End Namespace
