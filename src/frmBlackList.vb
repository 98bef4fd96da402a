' Shows the programs listed under the machine's Uninstall registry key and lets the user delete
' the registry keys of ticked entries or open an entry's install folder in Explorer. Load adds one
' row per subkey that has a DisplayName: the subkey name as the row text and InstallLocation in
' the second column. Selecting a row enables the folder button, and ticking rows enables Remove.
' Remove deletes the matching keys and then re-runs the tick handler so the button state matches
' the rows that remain.
Imports Microsoft.Win32

Public Class frmBlackList
    Private Sub frmBlackList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.TopMost = ApplicationOptions.TopMostFlag
        Dim arrSubItems(1) As String
        Dim lvwItem As System.Windows.Forms.ListViewItem
        Dim regKey, subKey As Microsoft.Win32.RegistryKey
        Dim keyName, strApp As String
        regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall")
        For Each keyName In regKey.GetSubKeyNames()
            subKey = regKey.OpenSubKey(keyName)
            ' A missing DisplayName comes back as the empty default, which the next test uses to
            ' skip the entry.
            strApp = CType(subKey.GetValue("DisplayName", ""), String)
            ' The lowercase comparison skips that one named pack whatever its letter case.
            If strApp.ToLower() <> "microsoft .net framework 4 multitargeting pack" AndAlso strApp <> "" Then
                arrSubItems(0) = keyName
                ' InstallLocation becomes an empty string when absent; the folder button reads
                ' this column.
                arrSubItems(1) = CType(subKey.GetValue("InstallLocation", ""), String)
                lvwItem = New System.Windows.Forms.ListViewItem(arrSubItems)
                ' Every row starts unticked, so Remove acts only on the entries that the user
                ' ticks.
                lvwItem.Checked = False
                Me.lvwBlackList.Items.Add(lvwItem)
            End If
            ' Each subkey is closed inside the loop, so handles are not kept open for every entry.
            subKey.Close()
        Next
        regKey.Close()
    End Sub

    Private Sub btnXGoToFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXGoToFolder.Click
        Try
            ' The /select switch opens the folder with the item highlighted, and the quotes keep
            ' paths with spaces in one argument. Any error here, including a missing selection, is
            ' shown in the message box below.
            Process.Start("explorer.exe", ("/select,""" & Me.lvwBlackList.SelectedItems(0).SubItems(1).Text & """"))
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Ошибка", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Sub lvwBlackList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwBlackList.SelectedIndexChanged
        ' SelectedItems is empty when nothing is selected, so the button is disabled again.
        If lvwBlackList.SelectedItems.Count > 0 Then
            Me.btnXGoToFolder.Enabled = True
        Else
            Me.btnXGoToFolder.Enabled = False
        End If
    End Sub

    Private Sub btnXRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXRemove.Click
        If MessageBox.Show("Удалить выбранное приложение из черного списка?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
            For Each item As System.Windows.Forms.ListViewItem In Me.lvwBlackList.CheckedItems
                Try
                    ' This removes the key with all its subkeys; on a failure the error is shown
                    ' and the row stays.
                    Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\" & item.Text)
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Ошибка", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Continue For
                End Try
                Try
                    Microsoft.Win32.Registry.LocalMachine.DeleteSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\" & item.Text)
                Catch ex As Exception

                End Try
                item.Remove()
            Next
            ' The handler reads only the list's checked count and never its arguments, so passing
            ' Nothing refreshes the Remove button safely.
            lvwBlackList_ItemChecked(Nothing, Nothing)
        End If
    End Sub

    Private Sub lvwBlackList_ItemChecked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lvwBlackList.ItemChecked
        If lvwBlackList.CheckedItems.Count > 0 Then
            Me.btnXRemove.Enabled = True
        Else
            Me.btnXRemove.Enabled = False
        End If
    End Sub

    Private Sub btnXCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXCancel.Click
        Me.Close()
    End Sub
End Class
