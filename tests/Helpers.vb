Imports DevExpress.XtraTreeList.Nodes

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shared by the tests: answers the message boxes and dialogs that the code under test opens, and
''' starts the processes that it lists.
''' </summary>
Friend Module Helpers
    Public Const Uninstall As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall"
    Public Const Ifeo As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Image File Execution Options"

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

    ''' <summary>
    ''' Leaves only item checked, ticking it again as a user would: Mono raises no ItemChecked for
    ''' the rows that the forms add checked, so their buttons wait for a tick.
    ''' </summary>
    Sub UncheckAllBut(ByVal list As ListView, ByVal item As ListViewItem)
        For Each other As ListViewItem In list.Items
            other.Checked = False
        Next
        item.Checked = True
    End Sub

    ''' <summary>
    ''' Lets the forms' timers run until condition holds, for five seconds at most.
    ''' </summary>
    Sub WaitFor(ByVal condition As Func(Of Boolean))
        For i As Integer = 1 To 50
            If condition() Then Exit For
            Application.DoEvents()
            Threading.Thread.Sleep(100)
        Next
    End Sub

    Function FindNode(ByVal nodes As TreeListNodes, ByVal pid As Integer) As TreeListNode
        For Each node As TreeListNode In nodes
            If node.GetValue(1) = pid.ToString() Then Return node
            Dim child As TreeListNode = FindNode(node.Nodes, pid)
            If child IsNot Nothing Then Return child
        Next
        Return Nothing
    End Function
End Module

Friend Module Stubs
    Public ReadOnly StubsFolder As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs"))

    ''' <summary>
    ''' Points the stand-in scripts at a new log and puts them on PATH; returns the log's path.
    ''' </summary>
    Function UseStubLog() As String
        Dim log As String = Path.GetTempFileName()
        File.Delete(log)
        Environment.SetEnvironmentVariable("STUB_ARGS_LOG", log)
        If Not Environment.GetEnvironmentVariable("PATH").StartsWith(StubsFolder) Then
            Environment.SetEnvironmentVariable("PATH", StubsFolder & ":" & Environment.GetEnvironmentVariable("PATH"))
        End If
        Return log
    End Function

    ''' <summary>
    ''' The line a stand-in wrote, waiting up to five seconds for it.
    ''' </summary>
    Function ReadStubLog(ByVal log As String) As String
        For i As Integer = 1 To 50
            If File.Exists(log) AndAlso File.ReadAllText(log) <> "" Then Return File.ReadAllText(log).Trim()
            Threading.Thread.Sleep(100)
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Writes a service table with these tab-separated rows and names it in PM_SERVICE_TABLE.
    ''' </summary>
    Function WriteServiceTable(ParamArray rows As String()) As String
        Dim table As String = Path.GetTempFileName()
        File.WriteAllLines(table, rows)
        Environment.SetEnvironmentVariable("PM_SERVICE_TABLE", table)
        Return table
    End Function

    Function NewFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    End Function

    ''' <summary>
    ''' A copy of the program signed with a throw-away self-signed certificate of this subject,
    ''' beside the unsigned copy "unsigned.exe"; returns the signed file's path.
    ''' </summary>
    Function SignedCopy(ByVal subject As String) As String
        Dim folder As String = NewFolder()
        Run("openssl", "req -x509 -newkey rsa:2048 -nodes -days 2 -subj """ & subject & """ -keyout key.pem -out cert.pem", folder)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ProcessManager.exe"), Path.Combine(folder, "unsigned.exe"))
        Run("osslsigncode", "sign -certs cert.pem -key key.pem -in unsigned.exe -out signed.exe", folder)
        Return Path.Combine(folder, "signed.exe")
    End Function

    Sub Run(ByVal program As String, ByVal arguments As String, ByVal folder As String)
        Using started As Process = Process.Start(New ProcessStartInfo(program, arguments) With {.UseShellExecute = False, .WorkingDirectory = folder, .RedirectStandardError = True})
            started.StandardError.ReadToEnd()
            started.WaitForExit()
            If started.ExitCode <> 0 Then Throw New Exception(program & " " & arguments & " failed")
        End Using
    End Sub
End Module
