Imports DevExpress.XtraTreeList.Nodes

''' <summary>
''' One test a job of shared/JOBS.md, through frmMain and the forms as the program joins them.
''' </summary>
Public Class JobTests
    <Fact>
    Sub Job1_ProcessTree_ListsAChildUnderItsParent()
        Using sleeper As Process = StartSleeper(), frm As New frmMain
            frm.Show()
            Dim node As TreeListNode = FindNode(frm.TreeList1.Nodes, sleeper.Id)
            Assert.Equal("sleep", node.GetValue(0))
            Assert.Equal(Process.GetCurrentProcess().Id.ToString(), CType(node.Parent, TreeListNode).GetValue(1))
            Assert.Equal("8 - 正常", node.GetValue(3))
            Assert.Equal("/usr/bin/sleep", node.GetValue(5))
            Assert.Equal("sleep 60", node.GetValue(6))
            sleeper.Kill()
        End Using
    End Sub
End Class
