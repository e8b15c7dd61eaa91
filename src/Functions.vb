Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports System.IO
Module Functions
    Public StatusOfCancel As Boolean = False
    Public p_CurrentLocation As String = "Current Path"
    Public p_Current_Status As String = "Current Status"
    Public P_Progressbar_Value As Integer = 0
    Public Sub RenameStart(ByVal path1 As String, ByVal oldfilename As String, ByVal newfilename As String)
        Try
            If My.Computer.FileSystem.FileExists(path1 + newfilename) = True And My.Computer.FileSystem.FileExists(path1 + oldfilename) = True Then
                My.Computer.FileSystem.DeleteFile(path1 + newfilename)
            End If
        Catch ex As Exception
        End Try
        Try
            If My.Computer.FileSystem.FileExists(path1 + oldfilename) Then
                My.Computer.FileSystem.RenameFile(path1 + oldfilename, newfilename)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Backupstart(ByVal filename As String, ByVal path1 As String, ByVal backupfoldername As String)
        Try
            If My.Computer.FileSystem.DirectoryExists(Startup.Backup_Directory_Path + "\" + backupfoldername) Then
            Else
                My.Computer.FileSystem.CreateDirectory(Startup.Backup_Directory_Path + "\" + backupfoldername)
            End If
        Catch ex As Exception
        End Try
        Try
            If My.Computer.FileSystem.FileExists(Startup.Backup_Directory_Path + "\" + backupfoldername + "\" + filename) Then
            Else
                If My.Computer.FileSystem.FileExists(path1 + filename) Then
                    My.Computer.FileSystem.CopyFile(path1 + filename, Startup.Backup_Directory_Path + "\" + backupfoldername + "\" + filename)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub


    Public Sub Delay(ByVal dblSecs As Double)
        Try
            Dim endTime As DateTime = Now.AddSeconds(1.0 / 86400.0).AddSeconds(dblSecs)
            Do While Now <= endTime
                Application.DoEvents()
            Loop
        Catch ex As Exception
        End Try
    End Sub


    Public Sub copystart(ByVal soruce_fullpath As String, ByVal destiation_dir As String)
        Try
            My.Computer.FileSystem.CopyFile(soruce_fullpath, destiation_dir, True)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub make_dir_if_not_exist(ByVal path1 As String)
        Try
            If My.Computer.FileSystem.DirectoryExists(path1) Then
            Else
                My.Computer.FileSystem.CreateDirectory(path1)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub killprocess_old(ByVal processname As String, ByVal timetoDelay As String)
        Try
            Dim p As Process() = Process.GetProcessesByName(processname)
            Array.ForEach(Of Process)(p, (Sub(p1 As Process)
                                              Try
                                                  p1.Kill()
                                              Catch ex As Exception
                                              End Try
                                          End Sub))
        Catch ex As Exception
        End Try
        Delay(CDbl(timetoDelay))
    End Sub

    Public Sub Backup_folder_start(ByVal source_dir_path As String, ByVal destination_dir_Path As String)
        Try
            If My.Computer.FileSystem.DirectoryExists(destination_dir_Path) Then
            Else
                Copy_folder_Start(source_dir_path, destination_dir_Path)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Copy_folder_Start(ByVal soruce_path As String, ByVal destiation_path As String)
        Try
            My.Computer.FileSystem.CopyDirectory(soruce_path, destiation_path, True)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Backup_file_start(ByVal filename As String, ByVal source_location As String, ByVal destination_location As String)
        Try
            If My.Computer.FileSystem.DirectoryExists(destination_location) Then
            Else
                My.Computer.FileSystem.CreateDirectory(destination_location)
            End If
            If My.Computer.FileSystem.FileExists(source_location + "\" + filename) = True And My.Computer.FileSystem.FileExists(destination_location + "\" + filename) = False Then
                Copy_file_Start(source_location + "\" + filename, destination_location + "\" + filename)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Copy_file_Start(ByVal soruce_fullpath As String, ByVal destiation_fullpath As String)
        Try
            My.Computer.FileSystem.CopyFile(soruce_fullpath, destiation_fullpath, True)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub KillProcess_old2(ByVal processName As String)
        Try
            Dim myProcessArray As Process() = Process.GetProcessesByName(processName)
            For Each myProcess As Process In myProcessArray
                Try
                    myProcess.Kill()
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Add_List(ByVal target_variable_list As List(Of String), ByVal Source_variable_list As List(Of String))
        For Each str As String In Source_variable_list
            target_variable_list.Add(str)
        Next
    End Sub

    Public Sub Write_text_to_a_file(ByVal Text_to_write As String, ByVal Filename_Withpath As String)
        Try
            My.Computer.FileSystem.WriteAllText(Filename_Withpath, Text_to_write + vbNewLine, True)
        Catch ex As Exception
        End Try
    End Sub

    Dim remainsdeletefiles As New List(Of String)
    Dim remainsdeletefolders As New List(Of String)
    Dim countupdate As Integer

    Public temptext As String

    Public Function ConvertTime(ByVal ts As TimeSpan) As String
        Dim _ReturnString As String = "00:00"
        If ts.Hours > 0 Then
            _ReturnString = String.Format("{0:0#}", ts.Hours) & ":" & String.Format("{0:0#}", ts.Minutes) & ":" & String.Format("{0:0#}", ts.Seconds)
        Else
            _ReturnString = String.Format("{0:0#}", ts.Minutes) & ":" & String.Format("{0:0#}", ts.Seconds)
        End If
        Return _ReturnString
    End Function

    ''' <summary>
    ''' Writes a string value, creating its key when missing; for example the RunOnce entry of the
    ''' next-boot cleaner.
    ''' </summary>
    Public Sub make_reg_entry(ByVal key_path As String, ByVal value_name As String, ByVal value_data As String)
        Try
            My.Computer.Registry.SetValue(key_path, value_name, value_data, RegistryValueKind.String)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Whether a path holds one of the exclusions, ignoring case. Blank entries exclude nothing.
    ''' </summary>
    Public Function Is_Excluded(ByVal path As String, ByVal exclusions As List(Of String)) As Boolean
        For Each item As String In exclusions
            If Not String.IsNullOrEmpty(item) AndAlso Not item.Equals(" ") AndAlso path.ToLower.Contains(item.ToLower) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' The adware name of the first keyword ("name&lt;split&gt;keyword") that the text equals, or
    ''' holds when matchExactString is off, ignoring case; Nothing when none fits.
    ''' </summary>
    Public Function Find_Keyword(ByVal text As String, ByVal searchFilters As List(Of String), ByVal matchExactString As Boolean) As String
        For Each find_what As String In searchFilters
            Dim keyword As String = RightOf(find_what, "<split>").ToLower
            If keyword = Nothing OrElse keyword.Equals(" ") Then Continue For
            If text.ToLower.Equals(keyword) OrElse (Not matchExactString AndAlso text.ToLower.Contains(keyword)) Then
                Return LeftOf(find_what, "<split>")
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Adds a find to the scan results unless a row of the same type already holds its path.
    ''' </summary>
    Public Sub Add_Scan_Result(ByVal Name As String, ByVal Type As String, ByVal Path As String)
        For Each row As DataRow In local_dataset.Tables(Table_Scan_Result_Table_name).Rows
            If row(clm_sr_type).ToString = Type AndAlso row(clm_sr_path).ToString.ToLower = Path.ToLower Then Exit Sub
        Next
        local_dataset.Tables(Table_Scan_Result_Table_name).Rows.Add(New String() {Name, Type, Path})
    End Sub

#Region "Scan stages"
    ' Each stage feeds the lists of the definitions to a search engine. Advanced_Search_Status
    ' (Advanced Mode) is the depth: Basic Mode looks only at each listed location's own entries,
    ' Advanced Mode also goes through their subfolders and subkeys.

    ''' <summary>
    ''' Files in the program and user folders (common names as substrings, file names exactly), junk
    ''' files in the junk folders and files in the system folder, whose subfolders are never searched.
    ''' </summary>
    Public Sub Action_file_search()
        For Each folder As String In List_Path_allpath_for_folder
            FastFileSearch(folder, List_Name_Common_for_files, List_Name_exception_for_system, Advanced_Search_Status, False, "File")
            FastFileSearch(folder, List_Name_file1, List_Name_exception_for_system, Advanced_Search_Status, True, "File")
        Next
        For Each folder As String In List_Path_Junk_Folder
            FastFileSearch(folder, List_Name_junk_name, List_Name_exception_for_system, Advanced_Search_Status, False, "File")
        Next
        For Each folder As String In List_Path_system32_path
            FastFileSearch(folder, List_Name_system32_name0, List_Name_exception_for_system, False, False, "File")
            FastFileSearch(folder, List_Name_system32_name1, List_Name_exception_for_system, False, True, "File")
        Next
    End Sub

    ''' <summary>
    ''' Folders whose name holds a common name or equals a folder name.
    ''' </summary>
    Public Sub Action_folder_search()
        For Each folder As String In List_Path_allpath_for_folder
            FastFolderSearch(folder, List_Name_Common_for_folders, List_Name_exception_for_system, Advanced_Search_Status, False, "Folder")
            FastFolderSearch(folder, List_Name_Folder1, List_Name_exception_for_system, Advanced_Search_Status, True, "Folder")
        Next
    End Sub

    ''' <summary>
    ''' Lists each location of the entries ("name&lt;split&gt;VARIABLE--&gt;&gt;rest of the path", as
    ''' the location table writes them) that exists, unless its path holds an exclusion.
    ''' </summary>
    Private Sub Direct_Finder(ByVal entries As List(Of String), ByVal Type As String, ByVal exists As Func(Of String, Boolean))
        For Each entry As String In entries
            If StatusOfCancel Then Exit Sub
            Dim location As String = RightOf(entry, "<split>")
            Dim folder As String = Environment.GetEnvironmentVariable(LeftOf(location, "-->>"))
            If folder = Nothing Then Continue For
            Dim full_path As String = folder & "\" & RightOf(location, "-->>")
            If exists(full_path) AndAlso Not Is_Excluded(full_path, List_Name_exception_for_system) Then Add_Scan_Result(LeftOf(entry, "<split>"), Type, full_path)
        Next
    End Sub

    Public Sub Action_direct_file_finder()
        Direct_Finder(List_Name_direct_file_finder, "File", AddressOf My.Computer.FileSystem.FileExists)
    End Sub

    Public Sub Action_direct_folder_finder()
        Direct_Finder(List_Name_direct_folder_finder, "Folder", AddressOf My.Computer.FileSystem.DirectoryExists)
    End Sub

    ''' <summary>
    ''' Shortcuts whose arguments hold an adware url. The row keeps the target, so that the repair
    ''' saves the shortcut again without its arguments.
    ''' </summary>
    Public Sub Action_Shortcut_Find()
        For Each folder As String In List_Path_Shortcut_Folder
            If StatusOfCancel Then Exit Sub
            Find_Files.main(folder, "*.lnk", List_Name_exception_for_system, Advanced_Search_Status)
            For Each shortcut_path As String In Find_Files.file_found_full_name
                p_CurrentLocation = shortcut_path
                scanned_counting = scanned_counting + 1
                Try
                    Dim shortcut_file As Object = CreateObject("WScript.Shell").CreateShortcut(shortcut_path)
                    Dim name As String = Find_Keyword(shortcut_file.Arguments, List_Name_url, False)
                    If name IsNot Nothing Then Add_Scan_Result(name, "Shortcut", shortcut_path & " <Target> " & shortcut_file.TargetPath)
                Catch ex As Exception
                End Try
            Next
        Next
    End Sub

    ''' <summary>
    ''' Registry keys the definitions name by their full path ("HKEY_CURRENT_USER\Software\...").
    ''' </summary>
    Public Sub Action_direct_regkey_finder()
        For Each entry As String In List_Name_direct_regkey_finder
            If StatusOfCancel Then Exit Sub
            Dim key_path As String = RightOf(entry, "<split>").TrimEnd("\"c)
            If Not key_path.Contains("\") OrElse Is_Excluded(key_path, List_Name_exception_for_registry) Then Continue For
            Try
                Dim hive As RegistryKey = {Registry.ClassesRoot, Registry.CurrentUser, Registry.LocalMachine, Registry.CurrentConfig, Registry.Users}.FirstOrDefault(Function(root) root.Name = LeftOf(key_path, "\"))
                If hive IsNot Nothing AndAlso hive.OpenSubKey(RightOf(key_path, "\")) IsNot Nothing Then
                    Dim last_separator As Integer = key_path.LastIndexOf("\")
                    Add_Scan_Result(LeftOf(entry, "<split>"), "Registry Key", key_path.Substring(0, last_separator) & " <RegKey:> " & key_path.Substring(last_separator + 1))
                End If
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' First collects the CLSID and uninstall subkeys whose data names an adware, then searches the
    ''' registry locations for the names (substrings) and for the file and folder names and the
    ''' collected subkeys (exactly), and the homepage and value locations for adware urls in data.
    ''' </summary>
    Public Sub Action_Registry_search()
        Dim exact_keywords As New List(Of String)
        exact_keywords.AddRange(List_Name_All1)
        For Each key As RegistryKey In List_Path_Registry_GUID_Path.Concat(List_Path_uninstall_Registry)
            If StatusOfCancel Then Exit Sub
            Search_CLSID.main(key, "<all>", "<all>", List_Name_all0, False, exact_keywords, "Searching in Registry")
        Next
        For Each key As RegistryKey In List_Path_allpath_for_registry
            FastRegistrySearch(key, List_Name_all0, List_Name_exception_for_registry, True, True, False, Advanced_Search_Status, False)
            FastRegistrySearch(key, exact_keywords, List_Name_exception_for_registry, True, True, False, Advanced_Search_Status, True)
        Next
        For Each key As RegistryKey In List_Path_Homepage_Registry.Concat(List_Path_Registry_value_path)
            FastRegistrySearch(key, List_Name_url, List_Name_exception_for_registry, False, False, True, Advanced_Search_Status, False)
        Next
    End Sub

    ''' <summary>
    ''' Files of the browsers' profile folders that hold an adware url, subfolders included.
    ''' </summary>
    Public Sub Action_brow_search()
        For Each browser As String In List_Name_browser_path
            SearchEngine_for_brow.main(browser, List_Name_url, List_Name_exception_for_system, True, False)
        Next
    End Sub
#End Region

End Module
