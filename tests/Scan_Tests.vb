''' <summary>
''' Runs the scan stages against items each test builds in the sandbox and reads the scan result
''' table through Table_Rows. A test first calls New_Scan, which reloads the definitions and resets
''' the cancel flag and mode before Startup.Main readies the scan, then runs the whole worker or
''' single stages. Rows are compared lowercased and normalized, so case and slash direction do not
''' matter. The sandbox lasts the whole run, so items one test makes stay for the next unless
''' removed.
''' </summary>
Public Class Scan_Tests
    Private Const Url As String = "http://zqdemo-search.example/start"

    Public Sub New()
        Sandbox.Ready()
    End Sub

    ''' <summary>
    ''' Runs the scan as Worker_for_form1 does: raises its DoWork, which Form1 handles, on this
    ''' thread. The completed handler, which always ends in a message box, is left out.
    ''' </summary>
    Private Sub Run_Scan_Worker()
        ' OnDoWork is protected, so reflection raises DoWork on the new form's worker; the scan
        ' therefore finishes before Invoke returns, and the form is disposed after.
        Using form As New Form1
            GetType(ComponentModel.BackgroundWorker).GetMethod("OnDoWork", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                .Invoke(form.Worker_for_form1, {New ComponentModel.DoWorkEventArgs(Nothing)})
        End Using
    End Sub

    Private Function Row(ByVal type As String, ByVal full_path As String) As String
        ' Row("File", p) gives "ZqDemoAdware|File|p", the shape Table_Rows produces; callers
        ' normalize and lowercase it.
        Return "ZqDemoAdware|" & type & "|" & full_path
    End Function

    Private Function Shortcut(ByVal name As String, ByVal arguments As String) As String
        ' Every shortcut made here sits on the desktop and targets browser.exe, so only its
        ' arguments decide whether the scan lists it.
        Dim shortcut_path As String = Path_In("USERPROFILE", "Desktop", name)
        Dim shortcut_file As WScript_Shortcut = New WScript_Shell().CreateShortcut(shortcut_path)
        shortcut_file.TargetPath = Path_In("ProgramFiles", "Browser", "browser.exe")
        shortcut_file.Arguments = arguments
        shortcut_file.Save()
        Return shortcut_path
    End Function

    <Fact>
    Public Sub A_scan_lists_each_find_once()
        ' One item for each kind of find: files in the common, temp and System32 locations, a
        ' direct file and folder, a shortcut, a browser file, registry keys, a Run value and start
        ' page data.
        Dim common_file As String = Make_File("x", "APPDATA", "zqdemoadware_cache.dat")
        Dim junk_file As String = Make_File("x", "temp", "zqdemoadware-1.tmp")
        Dim system_file As String = Make_File("x", "SystemRoot", "System32", "zqdemoadw.dll")
        Dim direct_file As String = Make_File("x", "APPDATA", "ZqDemo Media", "settings.ini")
        Dim program_folder As String = IO.Path.GetDirectoryName(Make_File("x", "ProgramFiles", "ZqDemoAdware", "zqdemo_main.exe"))
        Dim direct_folder As String = IO.Path.GetDirectoryName(Make_File("x", "LOCALAPPDATA", "ZqDemo Updater", "update.dat"))
        Dim shortcut_path As String = Shortcut("Browser.lnk", Url)
        Dim preferences As String = Make_File("{""homepage"":""" & Url & """}", "LOCALAPPDATA", "Google", "Chrome", "User Data", "Default", "Preferences")
        Registry_Set("HKEY_CURRENT_USER\Software\ZqDemoAdware", "Version", "1")
        Registry_Set("HKEY_CURRENT_USER\Software\ZqDemo Toolbar", "Version", "1")
        Registry_Set("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Run", "ZqDemoAdwareUpdater", "updater.exe")
        Registry_Set("HKEY_CURRENT_USER\Software\Microsoft\Internet Explorer\Main", "Start Page", Url)
        Registry_Set("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\{5E5E0000-AAAA-4BBB-8CCC-000000000001}", "DisplayName", "ZqDemoAdware Uninstaller")

        New_Scan(False)
        Run_Scan_Worker()

        Dim rows As List(Of String) = Table_Rows(Table_Scan_Result_Table_name).Select(Function(found) found.ToLower).ToList
        For Each expected As String In {Row("File", common_file), Row("File", junk_file), Row("File", system_file), Row("File", direct_file), _
                                        Row("Folder", program_folder), Row("Folder", direct_folder), _
                                        Row("Shortcut", shortcut_path & " <Target> " & Path_In("ProgramFiles", "Browser", "browser.exe")), _
                                        Row("Browser: Google Chrome", preferences), _
                                        "ZqDemoAdware|Registry Key|HKEY_CURRENT_USER\Software <RegKey:> ZqDemoAdware", _
                                        "ZqDemoAdware|Registry Key|HKEY_CURRENT_USER\Software <RegKey:> ZqDemo Toolbar", _
                                        "ZqDemoAdware|Registry Key|HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall <RegKey:> {5E5E0000-AAAA-4BBB-8CCC-000000000001}", _
                                        "ZqDemoAdware|Registry Value|HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Run <RegValue:> ZqDemoAdwareUpdater", _
                                        "ZqDemoAdware|Registry Data|HKEY_CURRENT_USER\Software\Microsoft\Internet Explorer\Main <RegValue:> Start Page <RegData:> " & Url}
            ' Exactly one match is required, so a stage that lists an item twice fails, and the
            ' message shows all rows. Registry paths are normalized too, so
            ' HKEY_CURRENT_USER\Software becomes hkey_current_user/software.
            Assert.True(rows.Where(Function(r) r = Normalized(expected).ToLower).Count = 1, String.Join(vbLf, rows))
        Next
    End Sub

    <Fact>
    Public Sub Each_stage_applies_its_match_rule()
        ' The name only sits inside this file name yet it is found, while the System32 file and
        ' the folder below, whose names run past the full name, are not.
        Dim substring_file As String = Make_File("x", "APPDATA", "old-zqdemoadware.log")
        Dim longer_system_file As String = Make_File("x", "SystemRoot", "System32", "zqdemoadw.dll.bak")
        Dim longer_folder As String = IO.Path.GetDirectoryName(Make_File("x", "ProgramFiles", "ZqDemoAdware Backup", "readme.txt"))
        Dim clean_shortcut As String = Shortcut("Clean.lnk", "--new-window")
        ' The URL inside a file named Bookmarks makes no find, unlike the Preferences file of the
        ' first test.
        Dim bookmarks As String = Make_File(Url, "LOCALAPPDATA", "Google", "Chrome", "User Data", "Default", "Bookmarks")
        ' A key whose name extends the definition's name is found, unlike the longer folder.
        Registry_Set("HKEY_CURRENT_USER\Software\ZqDemoAdware2", "Version", "1")
        Registry_Set("HKEY_CURRENT_USER\Software\Microsoft\Internet Explorer\Main", "Search Page", "http://www.example.com")

        New_Scan(False)
        Run_Scan_Worker()

        Dim rows As List(Of String) = Table_Rows(Table_Scan_Result_Table_name).Select(Function(found) found.ToLower).ToList
        Assert.Contains(Normalized(Row("File", substring_file)).ToLower, rows)
        Assert.Contains("zqdemoadware|registry key|hkey_current_user/software <regkey:> zqdemoadware2", rows)
        For Each path_not_found As String In {longer_system_file, longer_folder, clean_shortcut, bookmarks, "Search Page"}
            ' The normalized, lowercased path may sit anywhere in a row, so the item is caught
            ' under any type; Search Page stands for that value name.
            Assert.DoesNotContain(rows, Function(found) found.Contains(Normalized(path_not_found).ToLower))
        Next
    End Sub

    <Fact>
    Public Sub Basic_mode_stays_in_each_location_and_Advanced_mode_goes_deeper_but_not_into_exclusions()
        ' Both deep items sit under ZqVendor\Tools in Program Files, and the deep key under
        ' Software\ZqVendor.
        Dim deep_file As String = Make_File("x", "ProgramFiles", "ZqVendor", "Tools", "zqdemoadware_deep.exe")
        Dim deep_folder As String = IO.Path.GetDirectoryName(Make_File("x", "ProgramFiles", "ZqVendor", "Tools", "ZqDemoAdware", "readme.txt"))
        ' The same items under ZqKeep, a name in the exception list, must stay missing in both
        ' modes.
        Dim kept_file As String = Make_File("x", "ProgramFiles", "ZqKeep", "zqdemoadware_kept.exe")
        Dim kept_folder As String = IO.Path.GetDirectoryName(Make_File("x", "ProgramFiles", "ZqKeep", "ZqDemoAdware", "readme.txt"))
        Registry_Set("HKEY_CURRENT_USER\Software\ZqVendor\ZqDemoAdware", "Version", "1")
        Registry_Set("HKEY_CURRENT_USER\Software\ZqKeep\ZqDemoAdware", "Version", "1")
        Dim deep_rows As String() = {Normalized(Row("File", deep_file)).ToLower, Normalized(Row("Folder", deep_folder)).ToLower, _
                                     "zqdemoadware|registry key|hkey_current_user/software/zqvendor <regkey:> zqdemoadware"}

        New_Scan(False)
        Run_Scan_Worker()
        Dim rows As List(Of String) = Table_Rows(Table_Scan_Result_Table_name).Select(Function(found) found.ToLower).ToList
        For Each deep_row As String In deep_rows
            Assert.DoesNotContain(deep_row, rows)
        Next

        New_Scan(True)
        Run_Scan_Worker()
        rows = Table_Rows(Table_Scan_Result_Table_name).Select(Function(found) found.ToLower).ToList
        For Each deep_row As String In deep_rows
            Assert.Contains(deep_row, rows)
        Next
        Assert.DoesNotContain(rows, Function(found) found.Contains("zqkeep"))
    End Sub

    <Fact>
    Public Sub A_browser_file_that_cannot_be_read_hides_no_other_file_of_its_folder()
        Dim profile As String = Path_In(Root, "ZqDemo Profile")
        Dim locks As New List(Of IO.FileStream)
        New_Scan(False)
        Try
            ' Five readable files hold the URL; five others are held open with FileShare.None, so
            ' reading them fails.
            For i As Integer = 1 To 5
                Make_File(Url, profile, "prefs" & i & ".js")
                locks.Add(New IO.FileStream(Make_File("x", profile, "locked" & i & ".js"), IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None))
            Next
            ' The definition gives name, browser, folder, file pattern and action between its
            ' tags; the two lists are the URL names and the exceptions.
            SearchEngine_for_brow.main("ZqDemoAdware <name> Mozilla Firefox <path> " & profile & " <file_name> *.js <action> delete", List_Name_url, List_Name_exception_for_system, True, False)
        Finally
            ' The streams close before the folder goes, and the folder is removed so later scans
            ' never see it.
            locks.ForEach(Sub(locked) locked.Dispose())
            IO.Directory.Delete(profile, True)
        End Try

        ' Five rows: each readable file is listed even with a locked file beside it.
        Assert.Equal(5, Table_Rows(Table_Scan_Result_Table_name).Count)
    End Sub

    <Fact>
    Public Sub Direct_finders_list_nothing_where_the_named_location_is_missing()
        ' The direct file, folder and key may remain from an earlier test in the shared sandbox,
        ' so they are removed first; False keeps DeleteSubKeyTree from throwing when the key is
        ' absent.
        Dim direct_file As String = Path_In("APPDATA", "ZqDemo Media", "settings.ini")
        If IO.File.Exists(direct_file) Then IO.File.Delete(direct_file)
        Dim direct_folder As String = Path_In("LOCALAPPDATA", "ZqDemo Updater")
        If IO.Directory.Exists(direct_folder) Then IO.Directory.Delete(direct_folder, True)
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\ZqDemo Toolbar", False)

        New_Scan(False)
        ' Only the three direct finders run, so no other stage can add a row.
        Action_direct_file_finder()
        Action_direct_folder_finder()
        Action_direct_regkey_finder()

        Assert.Empty(Table_Rows(Table_Scan_Result_Table_name))
    End Sub

    <Fact>
    Public Sub A_cancelled_scan_adds_nothing()
        Make_File("x", "APPDATA", "zqdemoadware_cancel.dat")
        Make_File("x", "APPDATA", "ZqDemo Media", "settings.ini")
        Registry_Set("HKEY_CURRENT_USER\Software\ZqDemoAdware", "Version", "1")
        Shortcut("Cancelled.lnk", Url)

        New_Scan(True)
        ' The Stop button sets the flag while a stage runs; each stage then stops.
        StatusOfCancel = True
        ' The items made above are of kinds these stages list; with the flag set none of them adds
        ' a row.
        Action_file_search()
        Action_direct_file_finder()
        Action_folder_search()
        Action_direct_folder_finder()
        Action_Shortcut_Find()
        Action_direct_regkey_finder()
        Action_Registry_search()
        Action_brow_search()
        ' Cleared so stage calls later in the run are not cut short.
        StatusOfCancel = False

        Assert.Empty(Table_Rows(Table_Scan_Result_Table_name))
    End Sub
End Class
