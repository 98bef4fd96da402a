Imports DevExpress.XtraTreeList.Nodes

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shared by the tests: answers the message boxes and dialogs that the code under test opens, and
''' starts the processes that it lists.
''' </summary>
Friend Module Helpers
    ''' <summary>
    ''' Runs action, closing every modal form it opens with answer; returns the captions seen.
    ''' </summary>
    Function Answering(ByVal answer As DialogResult, ByVal action As Action) As List(Of String)
        Dim captions As New List(Of String)
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If frm.Modal AndAlso frm.Visible Then
                                               captions.Add(frm.Text)
                                               frm.DialogResult = answer
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            action()
        End Using
        Return captions
    End Function

    ''' <summary>
    ''' A process that sleeps for a minute; its argv(0) is name, so that its command line begins
    ''' with it.
    ''' </summary>
    Function StartSleeper(Optional ByVal name As String = "sleep") As Process
        Dim started As Process = Process.Start(New ProcessStartInfo("bash", "-c 'exec -a """ & name & """ sleep 60'") With {.UseShellExecute = False})
        Threading.Thread.Sleep(300)
        Return started
    End Function

    Function FindNode(ByVal nodes As TreeListNodes, ByVal pid As Integer) As TreeListNode
        For Each node As TreeListNode In nodes
            If node.GetValue(1) = pid.ToString() Then Return node
            Dim child As TreeListNode = FindNode(node.Nodes, pid)
            If child IsNot Nothing Then Return child
        Next
        Return Nothing
    End Function
End Module
