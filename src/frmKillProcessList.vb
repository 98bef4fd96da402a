' Lists the TreeList nodes held in GetAllProcesses.ArrKillProcessNodes as name and PID rows, and
' lets the user remove a selected row from both the list view and that shared collection.
Imports DevExpress.XtraTreeList.Nodes
Public Class frmKillProcessList

    Private Sub frmKillProcessList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lvItem As ListViewItem
        Dim arrSubItems(1) As String
        Try
            For Each node As TreeListNode In GetAllProcesses.ArrKillProcessNodes

                ' Both columns reuse one array, and each new ListViewItem is built from its
                ' current contents.
                arrSubItems(0) = node.GetValue("Name")
                arrSubItems(1) = node.GetValue("PID")

                lvItem = New ListViewItem(arrSubItems)
                livKillProcessList.Items.Add(lvItem)
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            Dim intIndex As Int16 = livKillProcessList.SelectedItems(0).Index
            livKillProcessList.SelectedItems(0).Remove()

            ' Rows are added in collection order, so a row's index also indexes its node.
            GetAllProcesses.ArrKillProcessNodes.RemoveAt(intIndex)
        Catch ex As Exception
        End Try

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub
End Class
