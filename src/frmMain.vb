' Shows the running processes as a tree and acts on the focused one. RefreshProcesses rebuilds the
' whole tree behind a frmInit splash, and each menu action that changes processes calls it
' afterwards. Focusing a node fills UserControl11 with the icon, description, signer and services
' and UserControl21 with the name and command line. The kill list is
' GetAllProcesses.ArrKillProcessNodes, shared with frmKillProcessList: it stores the nodes
' themselves, and mnuKillListed reads their PID when it ends each one, then empties the list.
Imports DevExpress.XtraTreeList.Nodes

''' <summary>
''' The process tree, the selected process in UserControl1 and UserControl2, and the menu that acts
''' on it.
''' </summary>
Public Class frmMain

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' GetAllProcess gives image 0 to PIDs 0 and 4 and image 1 to other processes without a path.
        ImageList1.Images.Add(SystemIcons.WinLogo)
        ImageList1.Images.Add(SystemIcons.Application)
        RefreshProcesses()
    End Sub

    Private Sub RefreshProcesses()
        Dim frm As New frmInit
        frm.Show()
        ' Lets the splash paint before the rebuild, which blocks the UI thread until it is done.
        Application.DoEvents()
        ' Cleared first so that the rebuild does not append a second copy of every process.
        TreeList1.ClearNodes()
        GetAllProcesses.GetAllProcess(TreeList1, ImageList1)
        frm.Close()
    End Sub

    Private Sub TreeList1_FocusedNodeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeList1.FocusedNodeChanged
        Dim node As TreeListNode = TreeList1.FocusedNode
        ' Appending "" turns a Nothing path into an empty string, so the calls below always get a
        ' string.
        Dim path As String = node.GetValue("Path") & ""
        GetAllProcesses.SetPicImage(UserControl11.picProcess, path)
        Dim description As String = ""
        ' The version lookup throws for an empty or missing path; the description then stays
        ' empty.
        Try
            description = FileVersionInfo.GetVersionInfo(path).FileDescription
        Catch ex As Exception
        End Try
        UserControl11.lblDescription.Text = description & vbCrLf & clsSigner.GetSigner(path)
        UserControl11.livSerivces.Items.Clear()
        ' Each entry is "DisplayName;Description".
        For Each service As String In Services.GetServiceByID(node.GetValue("PID"))
            ' The limit of 2 keeps any later semicolons inside the description, so "Demo
            ' Service;Runs the demo" gives the text "Demo Service" and the tooltip "Runs the
            ' demo"; an entry must contain a ';' for parts(1) to exist.
            Dim parts As String() = service.Split(New Char() {";"c}, 2)
            UserControl11.livSerivces.Items.Add(New ListViewItem(parts(0)) With {.ToolTipText = parts(1)})
        Next
        UserControl21.lblProcessName.Text = node.GetValue("Name")
        UserControl21.lblCommandLine.Text = node.GetValue("CommandLine") & ""
    End Sub

    Private Sub mnuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click
        RefreshProcesses()
    End Sub

    Private Sub mnuPriority_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRealTime.Click, mnuHigh.Click, mnuAboveNormal.Click, mnuNormal.Click, mnuBelowNormal.Click, mnuIdle.Click
        If TreeList1.FocusedNode Is Nothing Then Return
        ' The item's text is the label SetPriority takes.
        GetAllProcesses.SetPriority(TreeList1.FocusedNode.GetValue("PID"), sender.Text)
        ' The refresh makes the priority column show the new label.
        RefreshProcesses()
    End Sub

    Private Sub mnuAddToKillList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddToKillList.Click
        If TreeList1.FocusedNode Is Nothing Then Return
        ' Adding the same node twice lists it twice.
        GetAllProcesses.ArrKillProcessNodes.Add(TreeList1.FocusedNode)
    End Sub

    Private Sub mnuKillList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKillList.Click
        Dim frm As New frmKillProcessList
        ' Modal, so this waits while that form edits the shared kill list.
        frm.ShowDialog()
    End Sub

    Private Sub mnuKillListed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKillListed.Click
        For Each node As TreeListNode In GetAllProcesses.ArrKillProcessNodes
            Try
                ' A process that has already ended makes this throw; its message is shown and the
                ' loop goes on with the next node.
                Process.GetProcessById(node.GetValue("PID")).Kill()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Next
        ' Emptied whether or not each kill worked, so failed entries are not tried again.
        GetAllProcesses.ArrKillProcessNodes.Clear()
        RefreshProcesses()
    End Sub

    Private Sub mnuBlackList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBlackList.Click
        ' Modeless: its buttons carry DialogResult Cancel, which would close a dialog.
        Dim frm As New frmBlackList
        frm.Show()
    End Sub

    Private Sub mnuCancelDisable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCancelDisable.Click
        Dim frm As New frmCancelDisable
        frm.Show()
    End Sub
End Class
