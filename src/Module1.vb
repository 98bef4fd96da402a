' Builds a process list for a WinForms ListView from the WMI Win32_Process class, one row per
' process with nine text columns, an icon and a background colour for its trust class.
' GetAllProcess drives the work and reads each property in its own guarded step. It hands rundll32
' command lines to ExeFromRundll so the hosted DLL takes the place of the executable path, and
' uses FullPathEnvironmentVariablesExist to search PATH for bare DLL names. It then classifies the
' row with IsSafeSystemProcess and IsTrustyProcess, which compare lowercased, trimmed paths
' against names built from Environment.SystemDirectory.
Imports System.Management
Imports PCL.MyClsIcon
Imports System.Text.RegularExpressions

Module Module1

    ''' <summary>
    ''' Cuts everything before the drive letter: InStr is 1-based, so its position of ":\" minus 2
    ''' is the 0-based index of the letter. For "\??\C:\x.exe", InStr gives 6 and Substring(4)
    ''' yields "C:\x.exe". With no ":\" present, Substring(-2) throws and the function returns
    ''' Nothing.
    ''' </summary>
    Public Function GetFilePath(ByVal FilePath As String) As String
        Try
            GetFilePath = FilePath.Substring(InStr(FilePath, ":\") - 2)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Shows the large shell icon of the given file; any failure to load it clears the picture
    ''' instead of raising.
    ''' </summary>
    Public Sub SetPicImage(ByVal picProcess As PictureBox, ByVal ProcessPath As String)
        Try
            picProcess.Image = PCL.MyClsIcon.GetDefaultIcon(ProcessPath, PCL.MyClsIcon.IconSize.Large, "").ToBitmap
        Catch ex As Exception
            picProcess.Image = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Appends to the ListView without clearing it, and assumes index 0 of the image list already
    ''' holds a default icon for rows that get none of their own.
    ''' </summary>
    Public Sub GetAllProcess(ByVal ListViewName As ListView, ByVal ImageListName As ImageList)
        Dim objSearcher As ManagementObjectSearcher = New ManagementObjectSearcher("Select * from Win32_Process")
        Dim objProcessCollection As ManagementObjectCollection
        objProcessCollection = objSearcher.Get()
        ' ArgList receives the out parameters of GetOwner, whose first slot is the user name;
        ' ArraySubItem holds the nine columns of one row and is reused for each process.
        Dim ArgList(2) As String
        Dim ArraySubItem(8) As String

        For Each objMgmtProcess As ManagementObject In objProcessCollection

            ' Each property sits in its own Try because WMI can return null for a property,
            ' ToString then throws, and one missing value must not drop the whole row.
            Try

                ArraySubItem(0) = objMgmtProcess("Name").ToString
            Catch ex As Exception

            End Try
            Try

                ArraySubItem(1) = objMgmtProcess("CommandLine").ToString
            Catch ex As Exception

            End Try
            Try

                ArraySubItem(2) = objMgmtProcess("ProcessId").ToString
            Catch ex As Exception

            End Try
            Try

                objMgmtProcess.InvokeMethod("GetOwner", ArgList)
                ArraySubItem(3) = ArgList(0)
            Catch ex As Exception

            End Try
            Try

                ' Shows the label from BasePriority followed by the raw number, so a Priority of 8
                ' gives "Normal(8)".
                ArraySubItem(4) = BasePriority(objMgmtProcess("Priority").ToString) & "(" & objMgmtProcess("Priority").ToString & ")"
            Catch ex As Exception

            End Try
            Try

                ' The string is implicitly converted to Double for the division and CInt rounds
                ' the result: 5242880 bytes become "5120 KB".
                ArraySubItem(5) = CInt(objMgmtProcess("WorkingSetSize").ToString / 1024) & " KB"
            Catch ex As Exception
            End Try
            Try

                ' CreationDate arrives as a DMTF datetime string; the converter turns it into a
                ' local DateTime, stored here as text.
                ArraySubItem(6) = System.Management.ManagementDateTimeConverter.ToDateTime(objMgmtProcess("CreationDate").ToString)
            Catch ex As Exception
            End Try
            Try

                ArraySubItem(7) = objMgmtProcess("ExecutablePath").ToString
            Catch ex As Exception
            End Try
            ' For rundll32 hosts, the DLL being run replaces the executable path. If the regex
            ' does not see ExeFromRundll's result as a drive or UNC path with an extension, the
            ' name is looked up along PATH. For example, "rundll32.exe shell32.dll,Control_RunDLL"
            ' yields "shell32.dll" and then the first existing copy in a PATH folder, or "" if
            ' there is none.
            Try
                If ArraySubItem(1) <> "" Then
                    If InStr(ArraySubItem(1).ToLower, "rundll32") > 0 Then
                        Dim regRundll As String = "([a-zA-Z]\:|\\\\[^\/\\:*^,?""<>|]+\\[^\/\\:*^,?""<>|]+)(\\[^\/\\:*^,?""<>|]+)+(\.[^\/\\:(0-9)*^[? %!,""<>|-]+)"
                        ArraySubItem(7) = ExeFromRundll(ArraySubItem(1))
                        If ArraySubItem(7) <> "" Then
                            If Trim(Regex.Match(ArraySubItem(7), regRundll).ToString) = "" Then
                                ArraySubItem(7) = FullPathEnvironmentVariablesExist(ArraySubItem(7))
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try
            ' Order matters: the System list wins over the Trusty list, and only rows in neither
            ' are marked Distrustful when run through rundll32. Everything else is Unknown and
            ' keeps the default background.
            If IsSafeSystemProcess(ArraySubItem(0), ArraySubItem(1), ArraySubItem(7)) = True Then
                ArraySubItem(8) = "System"
            ElseIf IsTrustyProcess(ArraySubItem(7)) = True Then
                ArraySubItem(8) = "Trusty"
            ElseIf ArraySubItem(1) <> "" Then
                If InStr(ArraySubItem(1).ToLower, "rundll32") > 0 Then
                    ArraySubItem(8) = "Distrustful"
                Else
                    ArraySubItem(8) = "Unknown"
                End If
            Else
                ArraySubItem(8) = "Unknown"
            End If
            Dim ListViewItem As New ListViewItem(ArraySubItem)
            If ArraySubItem(7) <> "" Then
                ' Each icon found is appended, so its index is the new last one; GetFilePath first
                ' strips any prefix before the drive letter.
                Dim ApplicationIcon As Icon = GetDefaultIcon(GetFilePath(ArraySubItem(7)), PCL.MyClsIcon.IconSize.Small, "")
                If Not ApplicationIcon Is Nothing Then
                    ImageListName.Images.Add(ApplicationIcon)
                    ListViewItem.ImageIndex = ImageListName.Images.Count - 1
                Else
                    ListViewItem.ImageIndex = 0
                End If
            Else
                ListViewItem.ImageIndex = 0
            End If
            If ArraySubItem(8) = "System" Then
                ListViewItem.BackColor = Color.PaleGreen
            ElseIf ArraySubItem(8) = "Trusty" Then
                ListViewItem.BackColor = Color.PaleGoldenrod
            ElseIf ArraySubItem(8) = "Distrustful" Then
                ListViewItem.BackColor = Color.LightSalmon
            End If
            ListViewName.Items.Add(ListViewItem)
            ' Lets the form repaint and handle input between rows, since the whole enumeration
            ' runs on the UI thread.
            Application.DoEvents()
        Next

    End Sub

    ''' <summary>
    ''' Idle and System match by name only when they have neither a command line nor a path. Every
    ''' other entry needs an exact lowercased full path under the system folder, or explorer.exe
    ''' under its parent, the Windows folder.
    ''' </summary>
    Private Function IsSafeSystemProcess(ByVal Name As String, ByVal CommandLine As String, ByVal ExecutePath As String) As Boolean
        If Name <> "" Then Name = Trim(Name.ToLower)
        If CommandLine <> "" Then CommandLine = Trim(CommandLine.ToLower)
        If ExecutePath <> "" Then ExecutePath = Trim(ExecutePath.ToLower)
        If Name = "system idle process" AndAlso CommandLine = "" AndAlso ExecutePath = "" Then Return True
        If Name = "system" AndAlso CommandLine = "" AndAlso ExecutePath = "" Then Return True
        If ExecutePath = Environment.SystemDirectory.ToLower & "\smss.exe" Then Return True
        If ExecutePath = Environment.SystemDirectory.ToLower & "\csrss.exe" Then Return True
        If ExecutePath = Environment.SystemDirectory.ToLower & "\winlogon.exe" Then Return True
        If ExecutePath = Environment.SystemDirectory.ToLower & "\services.exe" Then Return True
        If ExecutePath = Environment.SystemDirectory.ToLower & "\lsass.exe" Then Return True
        If ExecutePath = Environment.SystemDirectory.ToLower & "\svchost.exe" Then Return True
        If ExecutePath = System.IO.Directory.GetParent(Environment.SystemDirectory).ToString.ToLower & "\explorer.exe" Then Return True
        If ExecutePath = Environment.SystemDirectory.ToLower & "\wbem\wmiprvse.exe" Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Matches the lowercased path exactly against services in the system folder, Internet Explorer
    ''' under Program Files, this application's own executable, and two sibling programs in its
    ''' startup folder.
    ''' </summary>
    Private Function IsTrustyProcess(ByVal ExecutePath As String) As Boolean
        If ExecutePath <> "" Then ExecutePath = Trim(ExecutePath.ToLower)
        If ExecutePath = Environment.SystemDirectory.ToLower & "\srvany.exe" Then Return True
        If ExecutePath = Environment.SystemDirectory.ToLower & "\spoolsv.exe" Then Return True
        If ExecutePath = Environment.SystemDirectory.ToLower & "\alg.exe" Then Return True
        If ExecutePath = Environment.SystemDirectory.ToLower & "\cisvc.exe" Then Return True
        If ExecutePath = Environment.SystemDirectory.ToLower & "\clipsrv.exe" Then Return True
        If ExecutePath = Environment.SystemDirectory.ToLower & "\imapi.exe" Then Return True
        If ExecutePath = Environment.SystemDirectory.ToLower & "\locator.exe" Then Return True
        If ExecutePath = Environment.SystemDirectory.ToLower & "\msiexec.exe /v" Then Return True
        If ExecutePath = Environment.SystemDirectory.ToLower & "\rsvp.exe" Then Return True
        If ExecutePath = Environment.SystemDirectory.ToLower & "\smlogsvc.exe" Then Return True
        If ExecutePath = Environment.SystemDirectory.ToLower & "\sessmgr.exe" Then Return True
        If ExecutePath = Environment.SystemDirectory.ToLower & "\scardsvr.exe" Then Return True
        If ExecutePath = Environment.SystemDirectory.ToLower & "\msdtc.exe" Then Return True
        If ExecutePath = Environment.SystemDirectory.ToLower & "\mnmsrvc.exe" Then Return True
        If ExecutePath = Environment.SystemDirectory.ToLower & "\dmadmin.exe /com" Then Return True
        If ExecutePath = Environment.SystemDirectory.ToLower & "\cidaemon.exe" Then Return True
        If ExecutePath = Environment.SystemDirectory.ToLower & "\wscntfy.exe" Then Return True
        If ExecutePath = Environment.SystemDirectory.ToLower & "\wbem\wmiapsrv.exe" Then Return True
        If ExecutePath = Environment.SystemDirectory.ToLower & "\ctfmon.exe" Then Return True
        If ExecutePath = Environment.SystemDirectory.ToLower & "\inetsrv\inetinfo.exe" Then Return True
        If ExecutePath = Environment.SystemDirectory.ToLower & "\svchost.exe -k imgsvc" Then Return True
        If ExecutePath = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles).ToLower & "\internet explorer\iexplore.exe" Then Return True
        If ExecutePath = Environment.SystemDirectory.ToLower & "\netdde.exe" Then Return True
        If ExecutePath = Application.ExecutablePath.ToLower Then Return True
        If ExecutePath = Application.StartupPath.ToLower & "\winxp manager.exe" Then Return True
        If ExecutePath = Application.StartupPath.ToLower & "\optimizationwizard.exe" Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Buckets WMI priority numbers: 0 is Idle, 1-7 Low, 8-12 Normal, 13-23 High, and 24 and up
    ''' RealTime. A negative value matches no branch and returns Nothing.
    ''' </summary>
    Private Function BasePriority(ByVal intBP As Int16) As String
        If intBP = 0 Then
            BasePriority = "Idle"
        ElseIf intBP > 0 And intBP < 8 Then
            BasePriority = "Low"
        ElseIf intBP >= 8 And intBP < 13 Then
            BasePriority = "Normal"
        ElseIf intBP >= 13 And intBP < 24 Then
            BasePriority = "High"
        ElseIf intBP >= 24 Then
            BasePriority = "RealTime"
        Else
        End If
    End Function

    ''' <summary>
    ''' Lowercases the command line and strips the rundll32 invocation in each accepted form: bare
    ''' name, with .exe, quoted, or prefixed by the system folder with or without its drive letter.
    ''' It then keeps the text before the first comma as the DLL path. When the system folder is
    ''' c:\windows\system32, "C:\Windows\System32\rundll32.exe c:\x\y.dll,Entry" gives "c:\x\y.dll".
    ''' An unrecognised form returns "", and empty input or an exception returns Nothing.
    ''' </summary>
    Public Function ExeFromRundll(ByVal strRundll As String) As String
        Try
            If strRundll <> "" Then
                strRundll = strRundll.ToLower
                If InStr(strRundll, "rundll32.exe") = 0 AndAlso strRundll.StartsWith("rundll32") AndAlso strRundll <> "rundll32" Then
                    strRundll = Trim(Regex.Split(strRundll, "rundll32")(1))
                ElseIf strRundll.StartsWith("rundll32.exe") AndAlso strRundll <> "rundll32.exe" Then
                    strRundll = Trim(Regex.Split(strRundll, "rundll32.exe")(1))
                ElseIf strRundll.StartsWith("""rundll32.exe""") AndAlso strRundll <> """rundll32.exe""" Then
                    strRundll = strRundll.Replace("""", "")
                    strRundll = Trim(Regex.Split(strRundll, "rundll32.exe")(1))
                ElseIf strRundll.StartsWith(Environment.SystemDirectory.ToLower & "\rundll32.exe") AndAlso strRundll <> Environment.SystemDirectory.ToLower & "\rundll32.exe" Then
                    strRundll = Trim(Regex.Split(strRundll, "rundll32.exe")(1))
                ElseIf strRundll.StartsWith(Environment.SystemDirectory.Remove(0, 1).ToLower & "\rundll32.exe") AndAlso strRundll <> Environment.SystemDirectory.Remove(0, 1).ToLower & "\rundll32.exe" Then
                    strRundll = Trim(Regex.Split(strRundll, "rundll32.exe")(1))
                ElseIf strRundll.StartsWith("""" & Environment.SystemDirectory.ToLower & "\rundll32.exe""") AndAlso strRundll <> """" & Environment.SystemDirectory.ToLower & "\rundll32.exe""" Then
                    strRundll = strRundll.Replace("""", "")
                    strRundll = Trim(Regex.Split(strRundll, "rundll32.exe")(1))
                ElseIf strRundll.StartsWith("""" & Environment.SystemDirectory.Remove(0, 1).ToLower & "\rundll32.exe""") AndAlso strRundll <> """" & Environment.SystemDirectory.Remove(0, 1).ToLower & "\rundll32.exe""" Then
                    strRundll = strRundll.Replace("""", "")
                    strRundll = Trim(Regex.Split(strRundll, "rundll32.exe")(1))
                Else
                    Return ""
                End If
                Dim strExePath As String = strRundll.Split(",")(0)
                strExePath = Trim(strExePath)
                ' A driveless path gets the first character of GetSystemRoot, the system drive
                ' letter, so ":\x\y.dll" becomes "C:\x\y.dll" when the system is on drive C.
                If strExePath.StartsWith(":\") Then
                    strExePath = GetSystemRoot()(0) & strExePath
                End If
                ' A name with no dot is taken as a DLL, so "shell32" becomes "shell32.dll".
                If InStr(strExePath, ".") = 0 Then strExePath = strExePath & ".dll"
                Return strExePath
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Finds PATH by enumerating the environment and comparing lowercased keys. It joins each entry
    ''' with the file name, adding a backslash only when one is missing, and returns the first full
    ''' path that exists as a file or folder, or "" when none does.
    ''' </summary>
    Public Function FullPathEnvironmentVariablesExist(ByVal fileName As String) As String
        Dim PathValue As String
        Dim d As System.Collections.DictionaryEntry
        Dim env As System.Collections.IDictionary = System.Environment.GetEnvironmentVariables()
        Dim env_enum As System.Collections.IDictionaryEnumerator = env.GetEnumerator()
        While env_enum.MoveNext()
            d = CType(env_enum.Current, System.Collections.DictionaryEntry)
            If d.Key.ToString.ToLower = "path" Then
                PathValue = d.Value
            End If
        End While

        Dim FileFullPath, Path As String
        For Each Path In PathValue.Split(";")
            If Path.EndsWith("\") Then
                FileFullPath = Path & fileName
            Else
                FileFullPath = Path & "\" & fileName
            End If
            If FileOrDirIsExist(FileFullPath) = True Then
                Return FileFullPath
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Any exception from the existence checks counts as not existing.
    ''' </summary>
    Public Function FileOrDirIsExist(ByVal FileOrDirName As String) As Boolean
        Try
            If System.IO.File.Exists(FileOrDirName) = True OrElse System.IO.Directory.Exists(FileOrDirName) = True Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Walks two levels up from the system folder, e.g. C:\Windows\System32 to C:\Windows to C:\.
    ''' </summary>
    Private Function GetSystemRoot() As String
        Return System.IO.Directory.GetParent(System.IO.Directory.GetParent(Environment.SystemDirectory.ToString).ToString).ToString
    End Function

End Module
