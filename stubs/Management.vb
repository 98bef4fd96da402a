' Stand-in for System.Management (WMI), whose classes Mono leaves unimplemented. Win32_Process is
' read from /proc; Win32_Service comes from the service table that PM_SERVICE_TABLE names: a plain
' text file with one service a line, Name, DisplayName, Description and ProcessId split by tabs.
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Text

Namespace System.Management

    Public Class ManagementObject
        Friend ReadOnly Properties As New Dictionary(Of String, Object)

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                Return Properties(propertyName)
            End Get
        End Property

        ''' <summary>
        ''' Only Win32_Process.GetOwner, which writes the user name and the domain back into args.
        ''' </summary>
        Public Function InvokeMethod(ByVal methodName As String, ByVal args As Object()) As Object
            If methodName <> "GetOwner" Then Throw New NotSupportedException(methodName)
            Dim uid As String = File.ReadAllLines("/proc/" & Properties("ProcessId") & "/status").First(Function(l) l.StartsWith("Uid:")).Split(ControlChars.Tab)(1)
            args(0) = File.ReadAllLines("/etc/passwd").Select(Function(l) l.Split(":"c)).First(Function(f) f(2) = uid)(0)
            args(1) = Environment.MachineName
            Return 0
        End Function
    End Class

    Public Class ManagementObjectCollection
        Inherits List(Of ManagementObject)
        Implements IDisposable

        ' The rows hold nothing native, so there is nothing to release.
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class ManagementClass
        Inherits ComponentModel.Component
        Private ReadOnly className As String

        Public Sub New(ByVal path As String)
            className = path
        End Sub

        Public Function GetInstances() As ManagementObjectCollection
            Dim instances As New ManagementObjectCollection
            If className = "Win32_Process" Then
                Dim pid As Integer
                For Each dir As String In Directory.GetDirectories("/proc")
                    If Integer.TryParse(Path.GetFileName(dir), pid) Then
                        Try
                            instances.Add(ProcessFromProc(pid))
                        Catch ex As IOException
                            ' The process ended while it was read.
                        End Try
                    End If
                Next
            ElseIf className = "Win32_Service" Then
                For Each row As String() In ServiceTable.Rows()
                    Dim service As New ManagementObject
                    service.Properties("Name") = row(0)
                    service.Properties("DisplayName") = row(1)
                    service.Properties("Description") = row(2)
                    service.Properties("ProcessId") = CInt(row(3))
                    instances.Add(service)
                Next
            Else
                Throw New NotSupportedException(className)
            End If
            Return instances
        End Function

        <DllImport("libc")>
        Private Shared Function readlink(ByVal path As String, ByVal buffer As Byte(), ByVal size As IntPtr) As IntPtr
        End Function

        Private Shared Function ProcessFromProc(ByVal pid As Integer) As ManagementObject
            Dim dir As String = "/proc/" & pid & "/"
            Dim stat As String = File.ReadAllText(dir & "stat")
            ' The fields after the name in parentheses, from the state (field 3) on.
            Dim fields As String() = stat.Substring(stat.LastIndexOf(")"c) + 2).Split(" "c)
            Dim item As New ManagementObject
            item.Properties("Name") = stat.Substring(stat.IndexOf("("c) + 1, stat.LastIndexOf(")"c) - stat.IndexOf("("c) - 1)
            item.Properties("ProcessId") = pid
            item.Properties("ParentProcessId") = CInt(fields(1))
            item.Properties("Priority") = BasePriority(CInt(fields(16)))
            Dim bootTime As Long = CLng(File.ReadAllLines("/proc/stat").First(Function(l) l.StartsWith("btime ")).Substring(6))
            Dim started As DateTime = New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddSeconds(bootTime + CLng(fields(19)) / 100)
            item.Properties("CreationDate") = started.ToString("yyyyMMddHHmmss.ffffff", CultureInfo.InvariantCulture) & "+000"
            Dim rss As String = File.ReadAllLines(dir & "status").FirstOrDefault(Function(l) l.StartsWith("VmRSS:"))
            If rss IsNot Nothing Then
                item.Properties("WorkingSetSize") = CULng(rss.Substring(6).Trim().Split(" "c)(0)) * 1024UL
            End If
            Dim commandLine As String = File.ReadAllText(dir & "cmdline").TrimEnd(ControlChars.NullChar).Replace(ControlChars.NullChar, " "c)
            item.Properties("CommandLine") = If(commandLine = "", Nothing, commandLine)
            Dim buffer(4095) As Byte
            Dim length As Integer = readlink(dir & "exe", buffer, New IntPtr(buffer.Length)).ToInt32()
            item.Properties("ExecutablePath") = If(length > 0, Encoding.UTF8.GetString(buffer, 0, length), Nothing)
            Return item
        End Function

        ''' <summary>
        ''' Windows base priority for a nice value, on the scale Mono uses when it sets a
        ''' PriorityClass: Idle 4, BelowNormal 6, Normal 8, AboveNormal 10, High 13, RealTime 24.
        ''' </summary>
        Private Shared Function BasePriority(ByVal nice As Integer) As Integer
            If nice < -15 Then Return 24
            If nice < -10 Then Return 13
            If nice < 0 Then Return 10
            If nice = 0 Then Return 8
            If nice <= 10 Then Return 6
            Return 4
        End Function
    End Class

    Public Class ManagementObjectSearcher
        Private ReadOnly query As String

        Public Sub New(ByVal queryString As String)
            query = queryString
        End Sub

        ''' <summary>
        ''' Every instance of the class that a "Select * from Class" query names.
        ''' </summary>
        Public Function [Get]() As ManagementObjectCollection
            Return New ManagementClass(query.Substring(query.ToLower().LastIndexOf(" from ") + 6).Trim()).GetInstances()
        End Function
    End Class

    Public NotInheritable Class ManagementDateTimeConverter
        ''' <summary>
        ''' Reads a DMTF time, yyyymmddHHMMSS.mmmmmm and the offset from UTC in minutes, as local time.
        ''' </summary>
        Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
            Dim time As DateTime = DateTime.ParseExact(dmtfDate.Substring(0, 21), "yyyyMMddHHmmss.ffffff", CultureInfo.InvariantCulture)
            Return DateTime.SpecifyKind(time.AddMinutes(-CInt(dmtfDate.Substring(21))), DateTimeKind.Utc).ToLocalTime()
        End Function
    End Class

    ''' <summary>
    ''' The service table that PM_SERVICE_TABLE names; without it there are no services.
    ''' </summary>
    Friend Module ServiceTable
        Friend Function Rows() As List(Of String())
            Dim tablePath As String = Environment.GetEnvironmentVariable("PM_SERVICE_TABLE")
            If String.IsNullOrEmpty(tablePath) OrElse Not File.Exists(tablePath) Then Return New List(Of String())
            Return File.ReadAllLines(tablePath).Where(Function(l) l <> "").Select(Function(l) l.Split(ControlChars.Tab)).ToList()
        End Function

        Friend Sub Save(ByVal table As List(Of String()))
            File.WriteAllLines(Environment.GetEnvironmentVariable("PM_SERVICE_TABLE"), table.Select(Function(r) String.Join(ControlChars.Tab, r)))
        End Sub
    End Module
End Namespace
