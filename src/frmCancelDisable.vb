' Lists programs whose Image File Execution Options key under the local machine has a Debugger
' value other than "ntsd -d", showing the key name and its FilePath value, checked by default. The
' list is filled on the first tick of the timer that Load starts. Checking rows enables the button
' that deletes each checked program's key and removes its row. Selecting a row enables opening
' Explorer at that program's path.
Public Class frmCancelDisable

    Private Sub frmCancelDisable_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disposing the timer at once stops further ticks, so the list is filled only once.
        Timer1.Dispose()
        Dim itemS(1) As String
        Dim itemM As ListViewItem

        Dim rSHKEY, rSubKey As Microsoft.Win32.RegistryKey
        rSHKEY = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Image File Execution Options")
        Dim sDebugger As String
        Dim sImgFile As String
        For Each sImgFile In rSHKEY.GetSubKeyNames
            'Debugger는 ntsd -d 로 이루어져 있다. FilePath는 실행파일위의 경로로 이루어져 있다.
            rSubKey = rSHKEY.OpenSubKey(sImgFile)
            sDebugger = CType(rSubKey.GetValue("Debugger", ""), String)
            ' Keys with no Debugger value (the "" default) are skipped, as are keys whose value is
            ' "ntsd -d" in any letter case, so "NTSD -d" is skipped too.
            If Not sDebugger.ToLower = "ntsd -d" AndAlso Not sDebugger = "" Then
                'Sub Key의 이름(File Name), Debugger Value , FilePath Value 가 logged된 것이기 때문에, 이런 경우를 제외시킨다.
                itemS(0) = sImgFile
                ' A key without FilePath gives an empty second column.
                itemS(1) = CType(rSubKey.GetValue("FilePath", ""), String)
                itemM = New ListViewItem(itemS)
                itemM.Checked = True
                livImageFile.Items.Add(itemM)
            End If
            rSubKey.Close()
        Next
        rSHKEY.Close()
    End Sub

    Private Sub btnGoToFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGoToFolder.Click
        Try
            'Open explorer and show the selected application
            Process.Start("explorer", "/e, /select, """ & livImageFile.SelectedItems(0).SubItems(1).Text.Replace("""", "") & """")
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub livImageFile_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles livImageFile.SelectedIndexChanged
        If livImageFile.SelectedItems.Count > 0 Then
            btnGoToFolder.Enabled = True
        Else
            btnGoToFolder.Enabled = False
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If System.Windows.Forms.MessageBox.Show("Are you sure cancel preventing from running checked processes?", "Confirm Cancelling", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            For Each objItem As ListViewItem In livImageFile.CheckedItems
                Try
                    ' Errors such as a missing key or lacking rights are shown, and the row stays.
                    Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Image File Execution Options\" & objItem.Text)
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Continue For
                End Try
                Try
                    ' This runs only after a successful tree delete; the missing-key error it then
                    ' raises is ignored.
                    Microsoft.Win32.Registry.LocalMachine.DeleteSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Image File Execution Options\" & objItem.Text)
                Catch ex As Exception
                End Try
                objItem.Remove()
            Next
            ' The handler ignores its arguments, so it is called with Nothing to update the button
            ' after the removals.
            livImageFile_ItemChecked(Nothing, Nothing)
        End If
    End Sub

    Private Sub livImageFile_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles livImageFile.ItemChecked
        If livImageFile.CheckedItems.Count > 0 Then
            btnOK.Enabled = True
        Else
            btnOK.Enabled = False
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
