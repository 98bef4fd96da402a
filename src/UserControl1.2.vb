''' <summary>
''' Lets the user act on the service selected in livSerivces: stop it after a Yes/No confirmation,
''' or open it in ServiceManager.exe from the application folder. The selection handler enables both
''' buttons only while an item is selected, so the handlers can read SelectedItems(0). After a
''' successful stop, the list is passed to PCL.ListViewMoveToNext.DeleteMoveToNext.
''' </summary>
Public Class UserControl1

    Private Sub btnStopService_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStopService.Click
        If livSerivces.SelectedItems.Count = 0 Then
            MessageBox.Show("请先选择一个服务！", "错误", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If MessageBox.Show("确实要停止服务 " & livSerivces.SelectedItems(0).Text & " 吗？", "提示", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Me.Cursor = Cursors.WaitCursor
                ' Pumps pending messages so the wait cursor appears before the blocking stop call.
                Application.DoEvents()
                Dim frmStopService As New frmStopService
                frmStopService.Show()
                ' Lets the progress form paint, since Services.StopService runs on the UI thread.
                Application.DoEvents()
                If Services.StopService(livSerivces.SelectedItems(0).Text) = True Then
                    frmStopService.Close()
                    MessageBox.Show("服务 " & livSerivces.SelectedItems(0).Text & " 已被停止！", "完成", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    PCL.ListViewMoveToNext.DeleteMoveToNext(livSerivces)
                Else
                    ' A failed stop only closes the progress form; no message is shown here.
                    frmStopService.Close()
                End If
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    Private Sub btnServiceManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnServiceManager.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim proc As New Process
            proc.StartInfo.FileName = Application.StartupPath & "\ServiceManager.exe"
            ' Quotes are stripped so the name stays one quoted argument, e.g. My"Svc becomes
            ' /"MySvc".
            proc.StartInfo.Arguments = "/""" & livSerivces.SelectedItems(0).Text.Replace("""", "") & """"
            proc.Start()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub livSerivces_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles livSerivces.SelectedIndexChanged
        If livSerivces.SelectedItems.Count > 0 Then
            btnStopService.Enabled = True
            btnServiceManager.Enabled = True
        Else
            btnStopService.Enabled = False
            btnServiceManager.Enabled = False
        End If
    End Sub


End Class
