' Lists and removes Image File Execution Options entries under HKLM that redirect a program to a
' debugger. The load event only arms Timer1, and its first tick disposes the timer, so the
' registry is read once. Every subkey whose Debugger value is non-empty and not "ntsd -d" becomes
' a checked row holding the subkey name and its FilePath value. The OK button deletes the checked
' subkeys, and the other handlers enable the OK and go-to-folder buttons only while something is
' checked or selected.
Imports Microsoft.Win32
Imports System.IO

Public Class frmCancelDisable

    Private Sub frmCancelDisable_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Dispose()
        Dim lvwitem As ListViewItem
        Dim temp(1) As String
        Dim regkey, subkey As RegistryKey
        regkey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Image File Execution Options")
        Dim strDebugger As String, strSubKey As String
        For Each strSubKey In regkey.GetSubKeyNames
            subkey = regkey.OpenSubKey(strSubKey)
            strDebugger = CType(subkey.GetValue("Debugger", ""), String)
            ' Only the "ntsd -d" test ignores case; entries with that debugger value, or with
            ' none, are left out of the list.
            If strDebugger.ToLower <> "ntsd -d" And strDebugger <> "" Then
                temp(0) = strSubKey
                temp(1) = CType(subkey.GetValue("FilePath", ""), String)
                lvwitem = New ListViewItem(temp)
                lvwitem.Checked = True
                livImageFile.Items.Add(lvwitem)
            End If
            subkey.Close()
        Next
        regkey.Close()
    End Sub

    Private Sub btnGoToFolder_Click(sender As Object, e As EventArgs) Handles btnGoToFolder.Click
        Try
            ' Quotes are stripped from the FilePath and added back once, so Explorer gets a single
            ' quoted path to select. With no selection, the indexing throws and the message is
            ' shown instead.
            Process.Start("explorer", "/e, /select, """ + livImageFile.SelectedItems(0).SubItems(1).Text.Replace("""", "") + """")
        Catch ex As Exception
            MessageBox.Show(ex.Message, "信息", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub livImageFile_SelectedIndexChanged(sender As Object, e As EventArgs) Handles livImageFile.SelectedIndexChanged
        If livImageFile.SelectedItems.Count > 0 Then
            btnGoToFolder.Enabled = True
        Else
            btnGoToFolder.Enabled = False
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If MessageBox.Show("确实要取消被勾选的文件抑制吗？", "确认取消", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' Each checked entry is deleted with its whole subtree; on failure the error is shown
            ' and the row stays in the list.
            For Each lvwitem As ListViewItem In livImageFile.CheckedItems
                Try
                    Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Image File Execution Options\" & lvwitem.Text)
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "信息", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Continue For
                End Try
                ' This second delete attempt runs only after the tree delete succeeded; its
                ' missing-key error is ignored.
                Try

                    Registry.LocalMachine.DeleteSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Image File Execution Options\" & lvwitem.Text)
                Catch ex As Exception
                End Try
                lvwitem.Remove()
            Next
            ' Called directly so the OK button reflects the items still checked; the handler does
            ' not use its arguments.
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

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
