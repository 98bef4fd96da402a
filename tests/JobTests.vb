Imports DevExpress.XtraTreeList.Nodes
Imports Microsoft.Win32

''' <summary>
''' One test for each feature, through frmMain and the forms as the program joins them.
''' </summary>
Public Class JobTests
    <Fact>
    Sub ProcessTree_ListsAChildUnderItsParent()
        Using sleeper As Process = StartSleeper(), frm As New frmMain
            frm.Show()
            Dim node As TreeListNode = FindNode(frm.TreeList1.Nodes, sleeper.Id)
            Assert.Equal("sleep", node.GetValue(0))
            ' bash execs sleep in its own process, so the sleeper's parent is the test process
            ' that started bash.
            Assert.Equal(Process.GetCurrentProcess().Id.ToString(), CType(node.Parent, TreeListNode).GetValue(1))
            Assert.Equal("8 - 正常", node.GetValue(3))
            Assert.Equal("/usr/bin/sleep", node.GetValue(5))
            ' The command line is argv joined by spaces: "sleep" and "60".
            Assert.Equal("sleep 60", node.GetValue(6))
            sleeper.Kill()
        End Using
    End Sub

    <Fact>
    Sub SelectingAProcess_FillsBothPanels()
        Using sleeper As Process = StartSleeper(), frm As New frmMain
            ' The row's ProcessId is the sleeper's, so the lookup that runs when its node is
            ' focused finds this service.
            WriteServiceTable("Demo" & vbTab & "Demo Service" & vbTab & "Runs the demo" & vbTab & sleeper.Id)
            frm.Show()
            ' Setting FocusedNode selects the TreeView node, which raises FocusedNodeChanged from
            ' OnAfterSelect and fills both panels before the next line runs.
            frm.TreeList1.FocusedNode = FindNode(frm.TreeList1.Nodes, sleeper.Id)
            Assert.NotNull(frm.UserControl11.picProcess.Image)
            Assert.Equal("Demo Service", frm.UserControl11.livSerivces.Items(0).Text)
            Assert.Equal("Runs the demo", frm.UserControl11.livSerivces.Items(0).ToolTipText)
            Assert.Equal("sleep", frm.UserControl21.lblProcessName.Text)
            Assert.Equal("sleep 60", frm.UserControl21.lblCommandLine.Text)
            sleeper.Kill()
        End Using
    End Sub

    <Fact>
    Sub SetPriority_ShowsTheNewLabelAfterRefresh()
        Using sleeper As Process = StartSleeper(), frm As New frmMain
            frm.Show()
            frm.TreeList1.FocusedNode = FindNode(frm.TreeList1.Nodes, sleeper.Id)
            ' The click handler rebuilds the tree, so the node is looked up again below.
            frm.mnuBelowNormal.PerformClick()
            Assert.Equal("6 - 低", FindNode(frm.TreeList1.Nodes, sleeper.Id).GetValue(3))
            sleeper.Kill()
        End Using
    End Sub

    <Fact>
    Sub KillList_EndsTheListedProcessesOnly()
        ' Both are added to the kill list in order, kept first; deleting row 0 in
        ' frmKillProcessList leaves only ended.
        Using kept As Process = StartSleeper(), ended As Process = StartSleeper(), frm As New frmMain
            frm.Show()
            For Each pid As Integer In {kept.Id, ended.Id}
                frm.TreeList1.FocusedNode = FindNode(frm.TreeList1.Nodes, pid)
                frm.mnuAddToKillList.PerformClick()
            Next
            Using list As New frmKillProcessList
                list.Show()
                ' Row 1 is the second node added, and its second column holds the PID.
                Assert.Equal(ended.Id.ToString(), list.livKillProcessList.Items(1).SubItems(1).Text)
                list.livKillProcessList.Items(0).Selected = True
                list.btnDelete.PerformClick()
            End Using
            frm.mnuKillListed.PerformClick()
            Assert.True(ended.WaitForExit(5000))
            Assert.False(kept.HasExited)
            Assert.Empty(GetAllProcesses.ArrKillProcessNodes)
            kept.Kill()
        End Using
    End Sub

    <Fact>
    Sub StopService_EndsItsProcessAndDropsTheRow()
        Using sleeper As Process = StartSleeper(), frm As New frmMain
            ' The description field is empty, and the last field is the sleeper's PID.
            Dim table As String = WriteServiceTable("Demo" & vbTab & "Demo Service" & vbTab & "" & vbTab & sleeper.Id)
            frm.Show()
            frm.TreeList1.FocusedNode = FindNode(frm.TreeList1.Nodes, sleeper.Id)
            frm.UserControl11.livSerivces.Items(0).Selected = True
            ' Yes answers the "Question" confirmation and then closes the "Finish" notice; the
            ' captions come back in that order.
            Dim captions As List(Of String) = Answering(DialogResult.Yes, AddressOf frm.UserControl11.btnStopService.PerformClick)
            Assert.Equal({"Question", "Finish"}, captions)
            Assert.Equal(0, frm.UserControl11.livSerivces.Items.Count)
            Assert.True(sleeper.WaitForExit(1000))
            Assert.EndsWith(vbTab & "0", File.ReadAllText(table).Trim())
        End Using
    End Sub

    <Fact>
    Sub FindService_StartsServiceManagerWithTheName()
        Dim log As String = UseStubLog()
        Using sleeper As Process = StartSleeper(), frm As New frmMain
            ' The display name holds quotes, which the logged command line is expected to lack.
            WriteServiceTable("Demo" & vbTab & "Demo ""Service""" & vbTab & "" & vbTab & sleeper.Id)
            frm.Show()
            frm.TreeList1.FocusedNode = FindNode(frm.TreeList1.Nodes, sleeper.Id)
            frm.UserControl11.livSerivces.Items(0).Selected = True
            frm.UserControl11.btnServiceManager.PerformClick()
            Assert.Equal("ServiceManager.exe /Demo Service", ReadStubLog(log))
            sleeper.Kill()
        End Using
    End Sub

    <Fact>
    Sub FindStartup_StartsStartupManagerWithTheCommandLine()
        Dim log As String = UseStubLog()
        Using sleeper As Process = StartSleeper(), frm As New frmMain
            frm.Show()
            frm.TreeList1.FocusedNode = FindNode(frm.TreeList1.Nodes, sleeper.Id)
            frm.UserControl21.btnFind.PerformClick()
            ' The text after "/" is the sleeper's command line, "sleep 60".
            Assert.Equal("StartupManager.exe /sleep 60", ReadStubLog(log))
            sleeper.Kill()
        End Using
    End Sub

    <Fact>
    Sub BlackList_GoesToTheFolderAndRemovesOnlyTheTickedEntry()
        Dim log As String = UseStubLog()
        ' Both keys share the DisplayName "PM Test"; pmkeep checks that only the ticked entry is
        ' removed, and the test deletes it itself at the end.
        For Each name As String In {"pmtest", "pmkeep"}
            Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(Uninstall & "\" & name)
                key.SetValue("DisplayName", "PM Test")
                key.SetValue("InstallLocation", "/tmp/" & name)
            End Using
        Next
        Using frm As New frmBlackList
            frm.Show()
            Dim item As ListViewItem = frm.lvwBlackList.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "pmtest")
            item.Selected = True
            frm.btnXGoToFolder.PerformClick()
            Assert.Equal("explorer.exe /select,/tmp/pmtest", ReadStubLog(log))
            ' Selected picks the row for the folder button; Checked marks it for removal.
            item.Checked = True
            Answering(DialogResult.Yes, AddressOf frm.btnXRemove.PerformClick)
            Assert.Equal(0, frm.lvwBlackList.Items.Cast(Of ListViewItem).Count(Function(i) i.Text = "pmtest"))
        End Using
        Assert.Null(Registry.LocalMachine.OpenSubKey(Uninstall & "\pmtest"))
        Assert.NotNull(Registry.LocalMachine.OpenSubKey(Uninstall & "\pmkeep"))
        Registry.LocalMachine.DeleteSubKeyTree(Uninstall & "\pmkeep")
    End Sub

    <Fact>
    Sub PreventedProcesses_GoesToTheFolderAndCancelsTheCheckedEntry()
        Dim log As String = UseStubLog()
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(Ifeo & "\pmblocked.exe")
            key.SetValue("Debugger", "/bin/false")
            key.SetValue("FilePath", "/tmp/pmblocked.exe")
        End Using
        Using frm As New frmCancelDisable
            frm.Show()
            ' The form fills this list from a timer, so the test waits up to five seconds for the
            ' first row.
            WaitFor(Function() frm.livImageFile.Items.Count > 0)
            Dim item As ListViewItem = frm.livImageFile.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "pmblocked.exe")
            item.Selected = True
            frm.btnGoToFolder.PerformClick()
            Assert.Equal("explorer /e, /select, /tmp/pmblocked.exe", ReadStubLog(log))
            UncheckAllBut(frm.livImageFile, item)
            Answering(DialogResult.Yes, AddressOf frm.btnOK.PerformClick)
        End Using
        Assert.Null(Registry.LocalMachine.OpenSubKey(Ifeo & "\pmblocked.exe"))
    End Sub

    <Fact>
    Sub Signer_IsTheCommonNameOfTheEmbeddedSignature()
        ' SignedCopy needs openssl and osslsigncode on PATH; the unsigned copy beside it must give
        ' an empty signer.
        Dim signed As String = SignedCopy("/CN=PM Test Signer/O=PM Test")
        Assert.Equal("PM Test Signer", clsSigner.GetSigner(signed))
        Assert.Equal("", clsSigner.GetSigner(Path.Combine(Path.GetDirectoryName(signed), "unsigned.exe")))
    End Sub

    <Fact>
    Sub Rundll32Row_ShowsTheHostedDllFoundInPath()
        Dim folder As String = NewFolder()
        File.WriteAllText(Path.Combine(folder, "pmtest.dll"), "")
        Dim oldPath As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", folder & ";" & oldPath)
        Try
            ' Setting argv(0) makes the sleeper's command line read as a rundll32 call naming
            ' pmtest.dll.
            Using sleeper As Process = StartSleeper("rundll32 pmtest.dll,Entry"), frm As New frmMain
                frm.Show()
                Assert.Equal(folder & "\pmtest.dll", FindNode(frm.TreeList1.Nodes, sleeper.Id).GetValue(5))
                sleeper.Kill()
            End Using
        Finally
            ' Restored in Finally so that the tests that follow, which never run in parallel, see
            ' the old PATH.
            Environment.SetEnvironmentVariable("PATH", oldPath)
        End Try
    End Sub
End Class
