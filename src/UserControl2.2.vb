''' <summary>
''' Passes the process command line shown in lblCommandLine to StartupManager.exe in the application
''' folder, or reports that none is available.
''' </summary>
Public Class UserControl2

    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Me.Cursor = Cursors.WaitCursor
        If lblCommandLine.Text <> "" Then
            ' Removing quotes keeps the /"..." wrapper a single argument.
            Dim CommandLine As String = lblCommandLine.Text.Replace("""", "")
            Try
                Dim proc As New Process
                proc.StartInfo.FileName = Application.StartupPath & "\StartupManager.exe"
                proc.StartInfo.Arguments = "/""" & CommandLine & """"
                proc.Start()
                ' Disposing releases only the Process component; the started program keeps
                ' running.
                proc.Dispose()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            MessageBox.Show("没发现该进程的命令行信息！", "完成", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Me.Cursor = Cursors.Default
    End Sub

End Class
