' Acts on the services listed for a process: selecting a row enables both buttons, one stops that
' service after a Yes confirmation, and the other launches ServiceManager.exe from the application
' folder with its name. Each handler reads the first selected item's text.
Imports PCL

Public Class UserControl1

    Private Sub btnStopService_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStopService.Click
        If Me.livSerivces.SelectedItems.Count = 0 Then
            MessageBox.Show("Please choose select a service first!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        ' Answering No ends here, before the cursor changes or the progress form opens.
        If MessageBox.Show("Are you sure to stop the service " & Me.livSerivces.SelectedItems(0).Text & " ?", "Question", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
            Return
        End If
        Me.Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor and the progress form paint before StopService blocks the
        ' UI thread.
        Application.DoEvents()
        Dim frm As New frmStopService
        frm.Show()
        Application.DoEvents()
        ' On False only the progress form closes; the list keeps its row and no message is shown.
        If Services.StopService(Me.livSerivces.SelectedItems(0).Text) Then
            frm.Close()

            MessageBox.Show("The service " & Me.livSerivces.SelectedItems(0).Text & " has been stopped!", "Finish", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ListViewMoveToNext.DeleteMoveToNext(Me.livSerivces)
        Else
            frm.Close()
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnServiceManager_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnServiceManager.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim aProcess As New Process
            aProcess.StartInfo.FileName = Application.StartupPath & "\ServiceManager.exe"
            ' A selected service named Spooler gives the argument /"Spooler".
            aProcess.StartInfo.Arguments = ("/" & Chr(34) & Me.livSerivces.SelectedItems(0).Text & Chr(34))
            aProcess.Start()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Keeps both buttons usable only while a row is selected, so their handlers can read
    ''' SelectedItems(0).
    ''' </summary>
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
