' Builds a process tree in a DevExpress TreeList from WMI Win32_Process instances, and offers
' helpers to show a process icon, change a priority class and find the module a rundll32 command
' line loads. GetAllProcess reads each process into an eleven-column string row and resolves its
' executable path; for rundll32 hosts it uses ExeFromRundll and then a PATH search. It then adds
' an icon to the caller's ImageList and places the row under its parent through the recursive
' AddChildNodes. AddChildNodes reports success through the shared LastAttachedPID field, which the
' caller compares against the new row's PID. The ImageList must already hold default icons at
' indices 0 and 1.
Imports System.Management
Imports System.IO
Imports System.Environment
Imports System.Text.RegularExpressions

Module GetAllProcesses
    Public ArrKillProcessNodes As New ArrayList()
#Region "查询所有进程"
    ''' <summary>
    ''' Rows are appended in WMI enumeration order, so a process can nest only under a parent whose
    ''' row was added earlier; otherwise it stays at the top level. Columns: 0 name, 1 PID, 2 owner,
    ''' 3 priority with label, 4 working set in KB, 5 path, 6 command line, 7 start time, 8 company,
    ''' 9 blank, 10 the string "0".
    ''' </summary>
    Public Sub GetAllProcess(ByVal TreeListName As DevExpress.XtraTreeList.TreeList, ByVal ImageListName As ImageList)
        Dim moItem As ManagementObject
        Dim moClass As ManagementClass = New ManagementClass("Win32_Process")
        Dim regExpression, strExe As String

        For Each moItem In moClass.GetInstances()
            Dim items(10) As String
            Dim strOwner(2) As String
            Dim nodeIndex As Short
            Dim ParentProcessId As String = ""
            ' Each WMI read has its own Try, so a property that is null or denied for this process
            ' leaves only that column Nothing and the rest of the row is still filled.
            Try
                items(0) = moItem("Name")
            Catch ex As Exception
            End Try
            Try
                items(1) = moItem("ProcessId").ToString
            Catch ex As Exception
            End Try
            Try
                ParentProcessId = moItem("ParentProcessId").ToString
            Catch ex As Exception
            End Try
            Try
                ' GetOwner hands back its out parameters through the array: element 0 receives the
                ' user name and element 1 the domain, and only the user is shown.
                moItem.InvokeMethod("GetOwner", strOwner)
                items(2) = strOwner(0)
            Catch ex As Exception

            End Try
            Try
                items(3) = moItem("Priority").ToString
                ' The numeric text is converted to Short for BasePriority; for example, priority 8
                ' becomes "8 - " followed by the 7–8 label, the one SetPriority maps to Normal.
                items(3) = items(3) + " - " + BasePriority(items(3))
            Catch ex As Exception

            End Try
            Try
                ' WorkingSetSize is in bytes; dividing by 1024 and rounding with CInt gives KB, so
                ' 2,097,152 bytes becomes 2048.
                items(4) = CInt(moItem("WorkingSetSize").ToString / 1024)
            Catch ex As Exception

            End Try
            Try
                items(5) = moItem("ExecutablePath")
            Catch ex As Exception
            End Try
            Try
                items(6) = moItem("CommandLine")
            Catch ex As Exception

            End Try

            ' For rundll32 hosts the WMI path names rundll32 itself, so column 5 is replaced by
            ' the module named in the command line.
            Try
                If items(6) <> "" Then
                    If InStr(items(6).ToLower, "rundll32") > 0 Then
                        ' The pattern looks for a path rooted at a drive letter or a
                        ' \\server\share prefix. A bare name such as "shell32.dll" gives no match
                        ' and is looked up in each PATH directory instead, becoming empty if none
                        ' contains it.
                        regExpression = "([a-zA-Z]\:|\\\\[^\/\\:*^,?""<>|]+\\[^\/\\:*^,?""<>|]+)(\\[^\/\\:*^,?""<>|]+)+(\.[^\/\\:(0-9)*^[? %!,""<>|-]+)"
                        ' Example: "rundll32.exe shell32.dll,Control_RunDLL" yields "shell32.dll".
                        items(5) = ExeFromRundll(items(6))
                        If items(5) <> "" Then
                            strExe = Trim(System.Text.RegularExpressions.Regex.Match(items(5), regExpression).ToString)
                            If strExe = "" Then
                                items(5) = FullPathEnvironmentVariablesExist(items(5))
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try
            Try
                If items(5) <> "" Then
                    ' Each process with a path appends a fresh small icon, so its image index is
                    ' the last slot of the list at that moment.
                    ImageListName.Images.Add(PCL.MyClsIcon.GetDefaultIcon(items(5), PCL.MyClsIcon.IconSize.Small, ""))
                    nodeIndex = ImageListName.Images.Count - 1
                Else
                    ' Without a path, PIDs 0 and 4 get preset icon 0 and every other process gets
                    ' preset icon 1; any icon failure also falls back to 1.
                    If items(1) = "0" OrElse items(1) = "4" Then
                        nodeIndex = 0
                    Else
                        nodeIndex = 1
                    End If
                End If
            Catch ex As Exception
                nodeIndex = 1
            End Try
            Try
                ' CreationDate is a WMI DMTF datetime string, converted to a local DateTime and
                ' then to text.
                items(7) = System.Management.ManagementDateTimeConverter.ToDateTime(moItem("CreationDate")).ToString
            Catch ex As Exception

            End Try
            Try
                ' Throws for an empty or missing path, leaving the company column Nothing.
                items(8) = FileVersionInfo.GetVersionInfo(items(5)).CompanyName
            Catch ex As Exception

            End Try
            'IsWin64
            items(9) = ""
            '是否运行
            items(10) = "0"
            ' The first process enumerated becomes the first root; every later one is looked up by
            ' parent PID across the whole tree.
            If TreeListName.Nodes.Count = 0 Then
                TreeListName.AppendNode(items, -1, nodeIndex, nodeIndex, nodeIndex)
            Else
                ' AddChildNodes returns the PID of the last row it attached. If that is not this
                ' row's PID, no node held the parent PID, and the row goes to the top level.
                If AddChildNodes(TreeListName.Nodes, ParentProcessId, items, nodeIndex) <> items(1) Then
                    TreeListName.AppendNode(items, -1, nodeIndex, nodeIndex, nodeIndex)
                End If
            End If
            ' Pumps UI messages between processes so the form keeps repainting during a long
            ' enumeration.
            Application.DoEvents()
        Next

        TreeListName.ExpandAll()
    End Sub
    ''' <summary>
    ''' Holds the PID of the row most recently attached as a child. It keeps its value between calls
    ''' and across GetAllProcess runs, and AddChildNodes reports through it.
    ''' </summary>
    Private LastAttachedPID As String

    ''' <summary>
    ''' Depth-first search that compares column 1 (PID) of each node to mParentKey. On a match the
    ''' row is appended under that node and the loop at that level stops. The results of the
    ''' recursive calls are discarded, so success shows only in LastAttachedPID.
    ''' </summary>
    Private Function AddChildNodes(ByVal objTLN As DevExpress.XtraTreeList.Nodes.TreeListNodes, ByVal mParentKey As String, ByVal items() As String, ByVal mIconIndex As Short) As String
        For Each objTLNChild As DevExpress.XtraTreeList.Nodes.TreeListNode In objTLN
            If objTLNChild.GetValue(1) = mParentKey Then
                objTLNChild.TreeList.AppendNode(items, objTLNChild.Id, mIconIndex, mIconIndex, mIconIndex)
                LastAttachedPID = items(1)
                Exit For
            Else
                AddChildNodes(objTLNChild.Nodes, mParentKey, items, mIconIndex)
            End If

        Next
        Return LastAttachedPID
    End Function
#End Region
#Region "处理函数"
    ''' <summary>
    ''' Buckets a WMI base priority into the labels SetPriority accepts: up to 4 idle, 5–6 low, 7–8
    ''' normal, 9–10 above normal, 11–13 high, and 14 or more realtime.
    ''' </summary>
    Private Function BasePriority(ByVal intBP As Short) As String
        If intBP <= 4 Then
            Return "空闲"
        ElseIf 5 <= intBP And intBP <= 6 Then
            Return "低"
        ElseIf 7 <= intBP And intBP <= 8 Then
            Return "正常"
        ElseIf 9 <= intBP And intBP <= 10 Then
            Return "较高"
        ElseIf 11 <= intBP And intBP <= 13 Then
            Return "高"
        ElseIf 14 <= intBP Then
            Return "实时"
        Else
            Return "未知"
        End If
    End Function
    ''' <summary>
    ''' Shows the large icon for the file at ProcessPath; any failure, including an empty path,
    ''' clears the picture instead of raising.
    ''' </summary>
    Public Sub SetPicImage(ByVal picProcess As PictureBox, ByVal ProcessPath As String)
        Try
            picProcess.Image = PCL.MyClsIcon.GetDefaultIcon(ProcessPath, PCL.MyClsIcon.IconSize.Large, "").ToBitmap
        Catch ex As Exception
            picProcess.Image = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Priority must be a bare label as produced by BasePriority, not the "8 - ..." column text. An
    ''' unrecognised label leaves the class unchanged and still returns True, while a missing PID or
    ''' a refused change shows the exception message and returns False.
    ''' </summary>
    Public Function SetPriority(ByVal PID As Integer, ByVal Priority As String) As Boolean
        Try
            Dim objProcess As System.Diagnostics.Process = System.Diagnostics.Process.GetProcessById(PID)
            Select Case Priority
                Case "实时"
                    objProcess.PriorityClass = ProcessPriorityClass.RealTime
                Case "高"
                    objProcess.PriorityClass = ProcessPriorityClass.High
                Case "较高"
                    objProcess.PriorityClass = ProcessPriorityClass.AboveNormal
                Case "正常"
                    objProcess.PriorityClass = ProcessPriorityClass.Normal
                Case "低"
                    objProcess.PriorityClass = ProcessPriorityClass.BelowNormal
                Case "空闲"
                    objProcess.PriorityClass = ProcessPriorityClass.Idle
            End Select
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Lower-cases a rundll32 command line and returns the module it names. The branches strip the
    ''' host in bare, ".exe", quoted, system-directory and drive-less system-directory forms, and
    ''' anything else returns "". Example: "rundll32 foo,Entry" takes the first branch and yields
    ''' "foo.dll".
    ''' </summary>
    Public Function ExeFromRundll(ByVal strRundll As String) As String
        Dim strExePath As String
        Try
            If strRundll <> "" Then
                strRundll = strRundll.ToLower
                If InStr(strRundll, "rundll32.exe") = 0 AndAlso strRundll.StartsWith("rundll32") AndAlso strRundll <> "rundll32" Then
                    strRundll = Trim(System.Text.RegularExpressions.Regex.Split(strRundll, "rundll32")(1))
                ElseIf strRundll.StartsWith("rundll32.exe") AndAlso strRundll <> "rundll32.exe" Then
                    strRundll = Trim(System.Text.RegularExpressions.Regex.Split(strRundll, "rundll32.exe")(1))
                ElseIf strRundll.StartsWith("""rundll32.exe""") AndAlso strRundll <> """rundll32.exe""" Then
                    strRundll = strRundll.Replace("""", "")
                    strRundll = Trim(System.Text.RegularExpressions.Regex.Split(strRundll, "rundll32.exe")(1))
                ElseIf strRundll.StartsWith(System.Environment.SystemDirectory.ToLower + "\rundll32.exe") AndAlso strRundll <> System.Environment.SystemDirectory.ToLower + "\rundll32.exe" Then
                    strRundll = Trim(System.Text.RegularExpressions.Regex.Split(strRundll, "rundll32.exe")(1))
                ElseIf strRundll.StartsWith(System.Environment.SystemDirectory.Remove(0, 1).ToLower + "\rundll32.exe") AndAlso strRundll <> System.Environment.SystemDirectory.Remove(0, 1).ToLower + "\rundll32.exe" Then
                    strRundll = Trim(System.Text.RegularExpressions.Regex.Split(strRundll, "rundll32.exe")(1))
                ElseIf strRundll.StartsWith("""" + System.Environment.SystemDirectory.ToLower + "\rundll32.exe""") AndAlso strRundll <> """" + System.Environment.SystemDirectory.ToLower + "\rundll32.exe""" Then
                    strRundll = strRundll.Replace("""", "")
                    strRundll = Trim(System.Text.RegularExpressions.Regex.Split(strRundll, "rundll32.exe")(1))
                ElseIf strRundll.StartsWith("""" + System.Environment.SystemDirectory.Remove(0, 1).ToLower + "\rundll32.exe""") AndAlso strRundll <> """" + System.Environment.SystemDirectory.Remove(0, 1).ToLower + "\rundll32.exe""" Then
                    strRundll = strRundll.Replace("""", "")
                    strRundll = Trim(System.Text.RegularExpressions.Regex.Split(strRundll, "rundll32.exe")(1))
                Else
                    Return ""
                End If
                ' Arguments have the form "module,entry", so the text before the first comma is
                ' the module.
                strExePath = Trim(strRundll.Split(",")(0))
                If strExePath.StartsWith("""") AndAlso strExePath.EndsWith("""") Then
                    ' A quoted module such as "c:\a b\x.dll" in quotes splits on the quote
                    ' characters, leaving the inner path at index 1.
                    strExePath = strExePath.Split("""")(1)
                End If
                ' Completes a drive-less path with the system root's drive letter; for example,
                ' ":\windows\x.dll" becomes "C:\windows\x.dll" when the system directory is on C.
                If strExePath.StartsWith(":\") Then
                    strExePath = GetSystemRoot()(0) + strExePath
                End If
                ' A module name containing no dot is treated as a DLL.
                If InStr(strExePath, ".") = 0 Then
                    strExePath = strExePath + ".dll"
                End If
                Return strExePath
            End If
        Catch ex As Exception

        End Try
        Return ""
    End Function

    '============================================================================
    'REM  函数名称:   FullPathEnvironmentVariablesExist
    'REM  参数说明:    要查找的文件名
    'REM  函数作用:   在Path环境变量中寻找必要的文件
    'REM  返回值:     必要文件的完成路径,如果没有找到则返回空串
    '============================================================================
    Public Function FullPathEnvironmentVariablesExist(ByVal fileName As String) As String
        Dim strPath As String = ""
        '遍历环境变量
        Dim allVar As Collections.IDictionary = System.Environment.GetEnvironmentVariables()
        ' Compares every variable's key to "path" ignoring case; if several match, the last one
        ' enumerated wins.
        For Each de As DictionaryEntry In allVar
            If de.Key.ToString().ToLower = "path" Then
                strPath = CType(de.Value, String)
            End If
        Next
        '在path中寻找必要文件的完成路径
        Dim path, fullFileName As String
        ' With no PATH found the string is empty, Split yields one empty entry, and the only
        ' candidate is "\" followed by fileName.
        For Each path In strPath.Split(";")
            ' Avoids a doubled separator when a PATH entry already ends in a backslash.
            If path.EndsWith("\") Then
                fullFileName = path + fileName
            Else
                fullFileName = path + "\" + fileName
            End If
            ' The first existing candidate in PATH order is returned, and a directory with that
            ' name also counts.
            If FileOrDirIsExist(fullFileName) Then
                Return fullFileName
            End If
        Next
        Return ""
    End Function
    'REM  函数名称:   FileOrDirIsExist
    'REM  参数说明:    要查找的文件名或者目录名
    'REM  函数作用:   判断文件或者目录是否存在
    'REM  返回值:     存在返回True, 否则返回false
    Public Function FileOrDirIsExist(ByVal FileOrDirName As String) As Boolean
        ' Any exception raised while probing the path is turned into False.
        Try
            '文件或者目录存在
            If System.IO.File.Exists(FileOrDirName) OrElse System.IO.Directory.Exists(FileOrDirName) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            '忽略异常
            Return False
        End Try
    End Function
    '求系统根目录
    Private Function GetSystemRoot() As String
        ' Takes the parent of the parent of the system directory, so C:\Windows\System32 gives
        ' C:\Windows and then C:\. ExeFromRundll uses only its first character.
        Return Directory.GetParent(Directory.GetParent(System.Environment.SystemDirectory.ToString()).ToString()).ToString()
    End Function

#End Region
End Module
