''' <summary>
''' Drives the repair stage on the sandbox: each test builds adware items or locked files, ticks
''' them as rows of the checked list table, runs Repair_Process.main through Repair and checks the
''' report rows against what is left on disk and in the registry. Repair and the folder sweep read
''' local_dataset, the loaded definitions and the schedule file path, so the constructor's Ready and
''' Startup.Main must run before any test.
''' </summary>
Public Class Repair_Tests
    Private Const Url As String = "http://zqdemo-search.example/start"
    Private Const Ie_Main As String = "HKEY_CURRENT_USER\Software\Microsoft\Internet Explorer\Main"

    Public Sub New()
        Sandbox.Ready()
        ' The scan readies the tool's folder, where the schedule of failed removals is kept.
        Startup.Main()
    End Sub

    ''' <summary>
    ''' Ticks the rows (Name, Type, Path) as Button_Clean_Click does, runs the repair and returns
    ''' its report as "Action|Type|Path", paths normalized.
    ''' </summary>
    Private Function Repair(ByVal ParamArray rows As String()()) As List(Of String)
        ' Both tables sit in the shared local_dataset, so rows left by an earlier test would be
        ' ticked again or appear in this report.
        local_dataset.Tables(Table_checked_list_table_name).Rows.Clear()
        local_dataset.Tables(Table_Repair_Result_table_name).Rows.Clear()
        For Each checked_row As String() In rows
            ' Columns go Name, Type, then a path whose form follows the type, such as "link
            ' <Target> target" for a shortcut or "key <RegValue:> name <RegData:> data" for
            ' registry data.
            local_dataset.Tables(Table_checked_list_table_name).Rows.Add(checked_row)
        Next
        Repair_Process.main()
        Return Table_Rows(Table_Repair_Result_table_name)
    End Function

    <Fact>
    Public Sub The_repair_removes_each_ticked_kind_and_puts_the_defaults_back()
        Dim adware_file As String = Make_File("x", "APPDATA", "zqdemoadware_repair.dat")
        Dim adware_folder As String = IO.Path.GetDirectoryName(Make_File("x", "ProgramFiles", "ZqDemoRepair", "bin", "zqdemorepair.main.exe"))
        ' A running program whose name holds only the text before the exe's first dot is left alone.
        Dim other_program As String = IO.Path.Combine(IO.Path.GetTempPath(), "zqdemorepairrun")
        ' The copy's name contains zqdemorepair, the part of zqdemorepair.main.exe before its
        ' first dot, so the HasExited check below shows that text alone does not get a process
        ' ended.
        IO.File.Copy("/bin/sleep", other_program, True)
        Dim other_process As Process = Process.Start(other_program, "60")
        Dim preferences As String = Make_File(Url, "LOCALAPPDATA", "Google", "Chrome", "User Data", "Default", "Preferences")
        Dim target As String = Path_In("ProgramFiles", "Browser", "browser.exe")
        Dim shortcut_path As String = Path_In("USERPROFILE", "Desktop", "Repair.lnk")
        Dim shortcut_file As WScript_Shortcut = New WScript_Shell().CreateShortcut(shortcut_path)
        shortcut_file.TargetPath = target
        shortcut_file.Arguments = Url
        shortcut_file.Save()
        Registry_Set("HKEY_CURRENT_USER\Software\ZqDemoRepair\Settings", "Version", "1")
        Registry_Set("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Run", "ZqDemoRepairUpdater", "updater.exe")
        ' Start Page holds the URL and Search Page a neutral address, so the test can tell the
        ' ticked value from a neighbour that must survive.
        Registry_Set(Ie_Main, "Start Page", Url)
        Registry_Set(Ie_Main, "Search Page", "http://www.example.com")

        Dim report As List(Of String) = Repair(
            New String() {"ZqDemoAdware", "File", adware_file},
            New String() {"ZqDemoAdware", "Folder", adware_folder},
            New String() {"ZqDemoAdware", "Browser: Google Chrome", preferences},
            New String() {"ZqDemoAdware", "Shortcut", shortcut_path & " <Target> " & target},
            New String() {"ZqDemoAdware", "Registry Key", "HKEY_CURRENT_USER\Software <RegKey:> ZqDemoRepair"},
            New String() {"ZqDemoAdware", "Registry Value", "HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Run <RegValue:> ZqDemoRepairUpdater"},
            New String() {"ZqDemoAdware", "Registry Data", Ie_Main & " <RegValue:> Start Page <RegData:> " & Url})

        ' The report renames registry types: Registry Value becomes Registry Value Name, and
        ' Registry Data becomes Registry Value Data with " : " and the removed data, here the URL,
        ' added to the path.
        For Each expected As String In {"[-] Deleted|File|" & adware_file, "[-] Deleted|Folder|" & adware_folder, "[-] Repaired|File|" & preferences, _
                                        "[-] Repaired|Shortcut|" & shortcut_path, "[-] Deleted|Registry Key|HKEY_CURRENT_USER\SoftwareZqDemoRepair", _
                                        "[-] Deleted|Registry Value Name|HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Run <RegValue:> ZqDemoRepairUpdater", _
                                        "[-] Deleted|Registry Value Data|" & Ie_Main & " <RegValue:> Start Page <RegData:> " & Url & " : " & Url}
            ' Normalized turns backslashes into slashes and collapses doubles, matching the paths
            ' Table_Rows already normalized.
            Assert.Contains(Normalized(expected), report)
        Next
        Assert.Equal(7, report.Count)
        Assert.False(other_process.HasExited)
        other_process.Kill()
        Assert.False(IO.File.Exists(adware_file) OrElse IO.Directory.Exists(adware_folder) OrElse IO.File.Exists(preferences))
        Assert.Null(Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\ZqDemoRepair"))
        Assert.Null(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Run", "ZqDemoRepairUpdater", Nothing))
        Dim repaired_shortcut As WScript_Shortcut = New WScript_Shell().CreateShortcut(shortcut_path)
        Assert.Equal(target, repaired_shortcut.TargetPath)
        ' The shortcut is rewritten rather than deleted: its target stays and its arguments are
        ' emptied.
        Assert.Equal("", repaired_shortcut.Arguments)
        ' The blanked start page gets the default of the definitions; other values stay.
        Assert.Equal("http://www.google.com", Microsoft.Win32.Registry.GetValue(Ie_Main, "Start Page", Nothing))
        Assert.Equal("http://www.example.com", Microsoft.Win32.Registry.GetValue(Ie_Main, "Search Page", Nothing))
    End Sub

    <Fact>
    Public Sub With_nothing_ticked_the_repair_still_puts_the_default_registry_back_with_its_kind()
        Registry_Set(Ie_Main, "Start Page", Url)
        ' False makes the delete pass when the value is already absent.
        Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Internet Explorer\Main", True).DeleteValue("NoUpdateCheck", False)

        ' No rows come back, yet the default registry values are written, as the checks below
        ' show.
        Assert.Empty(Repair())

        Assert.Equal("http://www.google.com", Microsoft.Win32.Registry.GetValue(Ie_Main, "Start Page", Nothing))
        Dim main_key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Internet Explorer\Main")
        Assert.Equal(Microsoft.Win32.RegistryValueKind.DWord, main_key.GetValueKind("NoUpdateCheck"))
        Assert.Equal(1, main_key.GetValue("NoUpdateCheck"))
        Assert.Equal(100, P_Progressbar_Value)
    End Sub

    <Fact>
    Public Sub What_cannot_be_removed_is_reported_and_scheduled_for_the_next_boot()
        ' Removing the schedule file first means ReadAllLines below sees only this repair's lines.
        If IO.File.Exists(cleansched_file_fullname) Then IO.File.Delete(cleansched_file_fullname)
        Dim locked_file As String = Make_File("x", "APPDATA", "zqdemoadware_locked.dat")
        Dim locked_folder As String = Path_In("ProgramFiles", "ZqDemoLocked")
        Dim locked_inner_file As String = Make_File("x", "ProgramFiles", "ZqDemoLocked", "locked.dat")
        Dim free_file As String = Make_File("x", "ProgramFiles", "ZqDemoLocked", "free.dat")
        Dim free_folder As String = IO.Path.GetDirectoryName(Make_File("x", "ProgramFiles", "ZqDemoLocked", "Cache", "cache.dat"))
        ' The immutable flag blocks deleting the loose file and one file inside the folder, so the
        ' folder never empties and cannot go.
        Change_Attributes("+i", locked_file, locked_inner_file)
        Try
            Dim report As List(Of String) = Repair(New String() {"ZqDemoAdware", "File", locked_file}, New String() {"ZqDemoAdware", "Folder", locked_folder})

            Assert.Contains(Normalized("[x] Removal Failed - Scheduled for further removal|File|" & locked_file), report)
            Assert.Contains(Normalized("[x] Removal Failed - Scheduled for further removal|Folder|" & locked_folder), report)
            ' Each failure becomes one line, "file ->> " or "folder ->> " plus the full path, in
            ' the order the rows were ticked.
            Assert.Equal({"file ->> " & locked_file, "folder ->> " & locked_folder}, IO.File.ReadAllLines(cleansched_file_fullname))
            ' The folder's other files and subfolders are swept even though the folder stays.
            Assert.False(IO.File.Exists(free_file) OrElse IO.Directory.Exists(free_folder))
            Assert.True(IO.File.Exists(locked_inner_file))
        Finally
            ' Clearing the flag lets the next run's Ready delete the sandbox folder, which
            ' immutable files would block.
            Change_Attributes("-i", locked_file, locked_inner_file)
        End Try
    End Sub

    <Fact>
    Public Sub The_folder_sweep_lists_subfolders_parents_first_and_leaves_out_exclusions()
        Dim sweep_folder As String = Path_In("ProgramFiles", "ZqDemoSweep")
        ' Cache/Old is a nested pair for checking order, ZqKeep/Inner lies under an excluded name
        ' and Logs stands alone.
        For Each folder_parts As String() In {New String() {"Cache", "Old"}, New String() {"ZqKeep", "Inner"}, New String() {"Logs"}}
            IO.Directory.CreateDirectory(Path_In(sweep_folder, folder_parts))
        Next

        ' With pattern * the subfolders below sweep_folder land in folderfoundfullpath, skipping
        ' any under a name in List_Name_exception_for_system such as ZqKeep.
        Find_Folders.Find_Folder_Now(sweep_folder, "*", List_Name_exception_for_system, True, False)
        ' Cutting the normalized sweep_folder prefix turns .../ZqDemoSweep/Cache/Old into
        ' /Cache/Old.
        Dim found As List(Of String) = folderfoundfullpath.Select(Function(folder) Normalized(folder).Substring(Normalized(sweep_folder).Length)).ToList
        Assert.Equal(3, found.Count)
        Assert.True(found.IndexOf("/Cache") < found.IndexOf("/Cache/Old"))
        Assert.Contains("/Logs", found)

        ' The name logs finds the Logs folder regardless of case, and the list then holds this
        ' call's find alone.
        Find_Folders.Find_Folder_Now(sweep_folder, "logs", List_Name_exception_for_system, False, True)
        Assert.Equal({Path_In(sweep_folder, "Logs")}, folderfoundfullpath.Select(AddressOf Normalized))
    End Sub

    ''' <summary>
    ''' chattr +i makes a file that even root cannot delete.
    ''' </summary>
    Private Sub Change_Attributes(ByVal change As String, ByVal ParamArray files As String())
        For Each file_path As String In files
            ' A nonzero exit code, for example without the right to change the flag, fails the
            ' test at once.
            Using chattr As Process = Process.Start(New ProcessStartInfo("chattr", change & " """ & file_path & """") With {.UseShellExecute = False})
                chattr.WaitForExit()
                Assert.Equal(0, chattr.ExitCode)
            End Using
        Next
    End Sub
End Class
