' Starts StartupManager.exe from the application folder, passing the command line shown in
' lblCommandLine, or reports when that label is empty.
<Assembly: CLSCompliant(False)> 
Public Class UserControl2

    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Me.Cursor = Cursors.WaitCursor
        If Me.lblCommandLine.Text <> "" Then
            ' Quotes are stripped so the whole line fits in one quoted argument: "C:\a b\x.exe" -s
            ' becomes /"C:\a b\x.exe -s".
            Dim strCMD As String = Me.lblCommandLine.Text.Replace(Chr(34), "")

            Try
                Dim aProcess As New Process
                aProcess.StartInfo.FileName = Application.StartupPath & "\StartupManager.exe"
                aProcess.StartInfo.Arguments = ("/" & Chr(34) & strCMD & Chr(34))
                aProcess.Start()
                aProcess.Dispose()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            MessageBox.Show("Missing Command Line!", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        Me.Cursor = Cursors.Default
    End Sub

End Class
