' Lists the Windows services hosted by a given process through WMI and stops a service through
' ServiceController, reporting failures in message boxes.
Imports System.Management
Imports System.ServiceProcess
Module Services
    ''' <summary>
    ''' Several services can share one host process, so every Win32_Service whose ProcessId equals
    ''' PID as text adds a "DisplayName;Description" entry. "未知" fills in for an empty description,
    ''' and services without a display name are skipped.
    ''' </summary>
    Function GetServiceByID(ByVal PID As String) As ArrayList
        Dim objService As ManagementClass = New ManagementClass("Win32_Service")
        Dim objInstances As ManagementObjectCollection = objService.GetInstances()
        Dim objinstance As ManagementObject
        Dim strDescription, strDisplayName As String
        Dim arr As ArrayList = New ArrayList
        For Each objinstance In objInstances
            If PID = objinstance("ProcessId").ToString Then
                strDisplayName = ""
                Try
                    strDisplayName = objinstance("DisplayName")
                Catch ex As Exception
                End Try
                strDescription = ""
                Try
                    strDescription = objinstance("Description")
                Catch ex As Exception
                End Try
                If strDisplayName <> "" Then
                    If strDescription <> "" Then
                        arr.Add(strDisplayName + ";" + strDescription)
                    Else
                        arr.Add(strDisplayName + ";" + "未知")
                    End If
                End If
            End If
        Next
        objInstances.Dispose()
        objService.Dispose()
        Return arr
    End Function
    Function StopService(ByVal DisplayName As String) As Boolean

        ' ServiceController accepts either the service name or its display name.
        Dim objService As ServiceController = New ServiceController(DisplayName)
        Try
            objService.Stop()
            ' This fixed five-second wait blocks the calling thread, and a service still stopping
            ' after it is reported as a failure.
            System.Threading.Thread.Sleep(5000)
            If objService.Status = ServiceControllerStatus.Stopped Then
                Return True
            Else
                MessageBox.Show("停止服务失败！", "完成", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        Finally
            objService.Dispose()
        End Try


    End Function
End Module
