' These tests drive the process manager's forms and shared helpers against real processes, the
' Mono registry, a written service table and PATH, and check the values, rows and message boxes
' that result. Each test builds its fixture, acts through a public method or a PerformClick, and
' asserts on list or tree contents. Registry and environment changes are undone in Finally blocks
' so that later tests see a clean machine. Answering is expected to return the captions of the
' dialogs raised during the action, and tests compare whole lists to count them.
Imports DevExpress.XtraTreeList.Nodes
Imports Microsoft.Win32

''' <summary>
''' The rules, branches and error paths that the features rest on.
''' </summary>
Public Class RuleTests

    <Fact>
    Sub Priority_EachLabelSetsItsClassAndTheTreeShowsItsRange()
        Using sleeper As Process = StartSleeper(), frm As New frmMain
            frm.Show()
            ' Each pair holds a label and the text the priority column should show after a
            ' refresh, from 24 for the first label down to 4 for the last.
            For Each labelAndColumn As String() In {({"实时", "24 - 实时"}), ({"高", "13 - 高"}), ({"较高", "10 - 较高"}), ({"正常", "8 - 正常"}), ({"低", "6 - 低"}), ({"空闲", "4 - 空闲"})}
                Assert.True(GetAllProcesses.SetPriority(sleeper.Id, labelAndColumn(0)))
                frm.mnuRefresh.PerformClick()
                Assert.Equal(labelAndColumn(1), FindNode(frm.TreeList1.Nodes, sleeper.Id).GetValue(3))
            Next
            ' Another label changes nothing and still succeeds; an ended process fails with a message.
            Assert.True(GetAllProcesses.SetPriority(sleeper.Id, "未知"))
            ' The expected value stays at the last loop label's 4, so the loop order matters: this
            ' checks that an unknown label leaves the class as it was.
            frm.mnuRefresh.PerformClick()
            Assert.Equal("4 - 空闲", FindNode(frm.TreeList1.Nodes, sleeper.Id).GetValue(3))
            sleeper.Kill()
            sleeper.WaitForExit()
            ' Starting at True means that the later Assert.False proves SetPriority really
            ' returned False for the ended process, rather than never being assigned.
            Dim result As Boolean = True
            Assert.Single(Answering(DialogResult.OK, Sub() result = GetAllProcesses.SetPriority(sleeper.Id, "高")))
            Assert.False(result)
        End Using
    End Sub

    <Fact>
    Sub ProcessTree_NestsEveryGenerationAndLeavesTheFirstProcessAtTheRoot()
        ' The trailing "; true" keeps bash alive as the parent, so that sleep shows up as its
        ' child rather than replacing it.
        Using shell As Process = Process.Start(New ProcessStartInfo("bash", "-c 'sleep 60; true'") With {.UseShellExecute = False}), frm As New frmMain
            ' This gives bash time to start sleep before the form builds its tree.
            Threading.Thread.Sleep(300)
            frm.Show()
            Dim node As TreeListNode = FindNode(frm.TreeList1.Nodes, shell.Id)
            ' Column 1 holds the PID, so bash must sit under this test process's node.
            Assert.Equal(Process.GetCurrentProcess().Id.ToString(), CType(node.Parent, TreeListNode).GetValue(1))
            Dim child As TreeListNode = node.Nodes.Cast(Of TreeListNode).Single()
            Assert.Equal("sleep", child.GetValue(0))
            Assert.Same(FindNode(frm.TreeList1.Nodes, 1), frm.TreeList1.Nodes.Cast(Of TreeListNode).First())
            ' Only bash is disposed by the Using, so the sleep child is killed here.
            Process.GetProcessById(CInt(child.GetValue(1))).Kill()
        End Using
    End Sub

    <Fact>
    Sub ExeFromRundll_TakesTheDllOfEachRundllForm_AndEmptyForOthers()
        ' A bare module name gets ".dll" appended, the rundll32 match ignores case, and the later
        ' cases show that the result is lowercased.
        Assert.Equal("shell32.dll", GetAllProcesses.ExeFromRundll("RunDll32 shell32,Control_RunDLL"))
        Assert.Equal("c:\a b\x.dll", GetAllProcesses.ExeFromRundll("rundll32.exe ""C:\a b\x.dll"",Entry"))
        Assert.Equal("c:\a b\x.cpl", GetAllProcesses.ExeFromRundll("""rundll32.exe"" ""C:\a b\x.cpl"",Entry"))
        Assert.Equal("", GetAllProcesses.ExeFromRundll("rundll32.exe"))
        ' Rundll32 counts only as the first token, so a command that runs it later gives "".
        Assert.Equal("", GetAllProcesses.ExeFromRundll("cmd /c rundll32 x.dll,Entry"))
        Assert.Equal("", GetAllProcesses.ExeFromRundll(""))
    End Sub

    <Fact>
    Sub PathLookup_TakesTheFirstFolderHoldingTheFile_WithOrWithoutATrailingBackslash()
        Dim first As String = NewFolder(), second As String = NewFolder()
        File.WriteAllText(Path.Combine(first, "pmtest.dll"), "")
        File.WriteAllText(Path.Combine(second, "pmtest.dll"), "")
        Dim oldPath As String = Environment.GetEnvironmentVariable("PATH")
        ' The path list is split on ";" even under Mono; "/nonexistent" is skipped, and the
        ' trailing backslash on the first folder must not double the separator in the result.
        Environment.SetEnvironmentVariable("PATH", "/nonexistent;" & first & "\;" & second)
        Try
            Assert.Equal(first & "\pmtest.dll", GetAllProcesses.FullPathEnvironmentVariablesExist("pmtest.dll"))
            Assert.Equal("", GetAllProcesses.FullPathEnvironmentVariablesExist("pmmissing.dll"))
        Finally
            Environment.SetEnvironmentVariable("PATH", oldPath)
        End Try
    End Sub

    <Fact>
    Sub GetServiceByID_SaysUnknownForAnEmptyDescription_AndSkipsAnEmptyDisplayName()
        ' The fields are name, display name, description and PID. A has an empty description, B
        ' has no display name, and C has a different PID, so only A comes back, as
        ' "name;description".
        WriteServiceTable("A" & vbTab & "Svc A" & vbTab & "" & vbTab & "4242", "B" & vbTab & "" & vbTab & "No name" & vbTab & "4242", "C" & vbTab & "Svc C" & vbTab & "Other" & vbTab & "4243")
        Assert.Equal(New Object() {"Svc A;未知"}, Services.GetServiceByID("4242").ToArray())
    End Sub

    <Fact>
    Sub StopService_DoesNothingOnNo_AndKeepsTheRowWhenStoppingFails()
        Using sleeper As Process = StartSleeper(), frm As New Form, control As New UserControl1
            ' Down's PID of 0 gives a service whose stop is expected to fail.
            WriteServiceTable("Up" & vbTab & "Up Service" & vbTab & "" & vbTab & sleeper.Id, "Down" & vbTab & "Down Service" & vbTab & "" & vbTab & "0")
            frm.Controls.Add(control)
            frm.Show()
            control.livSerivces.Items.Add("Up Service").Selected = True
            ' Answering No should raise only the question and leave the process running.
            Assert.Equal({"Question"}, Answering(DialogResult.No, AddressOf control.btnStopService.PerformClick))
            Assert.False(sleeper.HasExited)
            control.livSerivces.Items(0).Selected = False
            control.livSerivces.Items.Add("Down Service").Selected = True
            ' Answering Yes on Down raises the question and then an error box with an empty
            ' caption, and the row is not removed.
            Assert.Equal({"Question", ""}, Answering(DialogResult.Yes, AddressOf control.btnStopService.PerformClick))
            Assert.Equal(2, control.livSerivces.Items.Count)
            sleeper.Kill()
        End Using
    End Sub

    <Fact>
    Sub PreventedProcesses_SkipsNtsdInAnyCaseAndAnEmptyDebugger()
        ' The value "NTSD -D" checks that the ntsd match ignores case. The second key has no
        ' Debugger value, and the third has no FilePath, which should become an empty second
        ' column.
        Registry.LocalMachine.CreateSubKey(Ifeo & "\pmntsd.exe").SetValue("Debugger", "NTSD -D")
        Registry.LocalMachine.CreateSubKey(Ifeo & "\pmnodebugger.exe").SetValue("FilePath", "/tmp/pmnodebugger.exe")
        Registry.LocalMachine.CreateSubKey(Ifeo & "\pmnopath.exe").SetValue("Debugger", "/bin/false")
        Try
            Using frm As New frmCancelDisable
                frm.Show()
                WaitFor(Function() frm.livImageFile.Items.Count > 0)
                Dim listed As ListViewItem() = frm.livImageFile.Items.Cast(Of ListViewItem).Where(Function(i) i.Text.StartsWith("pm")).ToArray()
                Assert.Equal("pmnopath.exe", listed.Single().Text)
                Assert.Equal("", listed.Single().SubItems(1).Text)
            End Using
        Finally
            For Each name As String In {"pmntsd.exe", "pmnodebugger.exe", "pmnopath.exe"}
                Registry.LocalMachine.DeleteSubKeyTree(Ifeo & "\" & name, False)
            Next
        End Try
    End Sub

    <Fact>
    Sub BlackList_ListsOnlyEntriesWithADisplayName_AndNotTheMultitargetingPack()
        ' pmnoname has no DisplayName, and pmpack's upper-case name checks that the pack filter
        ' ignores case. Only pmshown qualifies, and its missing InstallLocation should show as "".
        Registry.LocalMachine.CreateSubKey(Uninstall & "\pmnoname").SetValue("InstallLocation", "/tmp/pmnoname")
        Registry.LocalMachine.CreateSubKey(Uninstall & "\pmpack").SetValue("DisplayName", "MICROSOFT .NET Framework 4 Multitargeting Pack")
        Registry.LocalMachine.CreateSubKey(Uninstall & "\pmshown").SetValue("DisplayName", "PM Shown")
        Try
            Using frm As New frmBlackList
                frm.Show()
                Dim listed As ListViewItem() = frm.lvwBlackList.Items.Cast(Of ListViewItem).Where(Function(i) i.Text.StartsWith("pm")).ToArray()
                Assert.Equal("pmshown", listed.Single().Text)
                Assert.Equal("", listed.Single().SubItems(1).Text)
            End Using
        Finally
            For Each name As String In {"pmnoname", "pmpack", "pmshown"}
                Registry.LocalMachine.DeleteSubKeyTree(Uninstall & "\" & name, False)
            Next
        End Try
    End Sub

    <Fact>
    Sub BlackListAndPreventedProcesses_ShowTheErrorAndKeepTheRow_WhenTheDeleteIsRefused()
        ' Each key gets both values, so it qualifies for both lists.
        Dim keys As String() = {Uninstall & "\pmlocked", Ifeo & "\pmlocked.exe"}
        For Each name As String In keys
            Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(name)
                key.SetValue("DisplayName", "PM Locked")
                key.SetValue("Debugger", "/bin/false")
            End Using
        Next
        Try
            ' An immutable key folder makes Mono's registry refuse the delete, as missing rights do.
            Lock(keys, "+i")
            Using blackList As New frmBlackList, prevented As New frmCancelDisable
                blackList.Show()
                prevented.Show()
                WaitFor(Function() prevented.livImageFile.Items.Count > 0)
                Dim removeRefused As Action(Of ListView, Button, String, String) =
                    Sub(list, button, name, caption)
                        ' Only the target row stays checked, so the single checked item left after
                        ' the refused delete must be that row.
                        UncheckAllBut(list, list.Items.Cast(Of ListViewItem).Single(Function(item) item.Text = name))
                        Assert.Contains(caption, Answering(DialogResult.Yes, AddressOf button.PerformClick))
                        Assert.Single(list.CheckedItems)
                    End Sub
                removeRefused(blackList.lvwBlackList, blackList.btnXRemove, "pmlocked", "Ошибка")
                removeRefused(prevented.livImageFile, prevented.btnOK, "pmlocked.exe", "Information")
            End Using
        Finally
            Lock(keys, "-i")
            For Each name As String In keys
                Registry.LocalMachine.DeleteSubKeyTree(name, False)
            Next
        End Try
    End Sub

    Private Sub Lock(ByVal keys As String(), ByVal flag As String)
        For Each key As String In keys
            ' This maps each registry path to its folder under Mono's LocalMachine store,
            ' lowercased and with forward slashes, and sets or clears the immutable flag on it.
            Run("chattr", flag & " """ & "/etc/mono/registry/LocalMachine/" & key.ToLower().Replace("\", "/") & """", "/")
        Next
    End Sub

    <Fact>
    Sub FindStartup_SaysAnEmptyCommandLineIsMissing_AndStripsQuotesFromAnother()
        Dim log As String = UseStubLog()
        Using frm As New Form, control As New UserControl2
            frm.Controls.Add(control)
            frm.Show()
            ' An empty command line should raise one Information box and launch nothing.
            control.lblCommandLine.Text = ""
            Assert.Equal({"Information"}, Answering(DialogResult.OK, AddressOf control.btnFind.PerformClick))
            control.lblCommandLine.Text = """/tmp/a b/x"" -s"
            control.btnFind.PerformClick()
            ' The quotes are stripped and a slash is prefixed to the path, so "/tmp" appears as
            ' "//tmp" in the logged call.
            Assert.Equal("StartupManager.exe //tmp/a b/x -s", ReadStubLog(log))
        End Using
    End Sub

    <Fact>
    Sub Signer_LongHyphenatedCommonNameGivesTheIssuersOrganization_NoCommonNameGivesTheSubject()
        ' The long hyphenated CN falls back to the organization, while a subject with no CN comes
        ' back whole as "O=…".
        Assert.Equal("PM Org", clsSigner.GetSigner(SignedCopy("/CN=PM-Test-Signer-With-A-Long-Common-Name/O=PM Org")))
        Assert.Equal("O=PM Org Only", clsSigner.GetSigner(SignedCopy("/O=PM Org Only")))
    End Sub
End Class
