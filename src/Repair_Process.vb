''' <summary>
''' Removes the items listed in the checked-list table of local_dataset and then restores default
''' registry values. main reads the item type from column 1 of each row and passes the path in
''' column 2 to the matching routine. It runs the table in a fixed order of passes: browsers,
''' executables in listed folders, files and shortcuts, folders, registry data, registry values,
''' browser rows, and registry keys last. Each removal routine escalates through repeated attempts
''' and adds a row to the repair-result table, and files or folders that survive are appended to the
''' schedule file. Progress goes out through the shared p_Progressbar_Value, p_CurrentLocation and
''' p_Current_Status, and steps swallow their exceptions so one bad row does not stop the rows after
''' it.
''' </summary>
Module Repair_Process

    ''' <summary>
    ''' Browser names that main fills on each run. A name matches when it appears anywhere in a
    ''' running process name, with both sides lowercased.
    ''' </summary>
    Dim browser_process_names As New List(Of String)

    Sub main()


        ' With nothing checked, no process is killed and nothing is deleted. Only the defaults are
        ' written back, and progress jumps straight to 100.
        If local_dataset.Tables(Table_checked_list_table_name).Rows.Count = 0 Then
            Action_default_registry()
            IE_defult_valueset()
            P_Progressbar_Value = 100
            Exit Sub
        End If


        ' Browsers are closed before any listed item is touched. Matching is by lowercase
        ' substring, so any process whose name contains one of these entries is selected.
        browser_process_names.Add("iexplore")
        browser_process_names.Add("Chrome")
        browser_process_names.Add("firefox")
        browser_process_names.Add("opera")
        browser_process_names.Add("safari")
        Try
            ' If listing the processes throws, the outer Catch waits two units through Delay and
            ' then carries on with the passes.
            For Each running_process As Process In Process.GetProcesses()
                For Each browser_name As String In browser_process_names
                    Try
                        If running_process.ProcessName.ToLower.Contains(browser_name.ToLower) Then
                            ' The running process's own name is passed rather than the list entry,
                            ' because killtask looks processes up by exact name.
                            killtask(running_process.ProcessName)
                        End If
                    Catch ex As Exception
                    End Try
                Next
            Next
        Catch ex As Exception
            Delay(2)
        End Try


        ' This first pass only kills executables found inside folder rows. The folders themselves
        ' are not deleted until the pass that starts at the next Folder check, after files and
        ' shortcuts.
        For ix = 0 To local_dataset.Tables(Table_checked_list_table_name).Rows.Count - 1 Step 1
            Try
                ' Progress is set once per pass, not per row, so the bar moves in fixed steps: 15,
                ' 20, 30, 50, 70, 70, 90, then 100.
                P_Progressbar_Value = 15
                ' Column 1 holds the item type and is compared case-insensitively by lowercasing
                ' both sides. Column 2 holds the path or encoded entry.
                If local_dataset.Tables(Table_checked_list_table_name).Rows(ix).Item(1).ToString.ToLower = "Folder".ToLower Then
                    Kill_exe_Process_If_Found_in_Folder(local_dataset.Tables(Table_checked_list_table_name).Rows(ix).Item(2).ToString)
                End If
            Catch ex As Exception

            End Try
        Next
        ' Files and shortcuts share one pass. Each check has its own Try, so an exception while
        ' handling a file row does not skip that row's shortcut check.
        For ix = 0 To local_dataset.Tables(Table_checked_list_table_name).Rows.Count - 1 Step 1
            Try
                P_Progressbar_Value = 20
                If local_dataset.Tables(Table_checked_list_table_name).Rows(ix).Item(1).ToString.ToLower = "File".ToLower Then
                    Dim item_path As String = local_dataset.Tables(Table_checked_list_table_name).Rows(ix).Item(2).ToString
                    File_Removal(item_path)
                End If
            Catch ex As Exception

            End Try
            Try
                If local_dataset.Tables(Table_checked_list_table_name).Rows(ix).Item(1).ToString.ToLower = "Shortcut".ToLower Then
                    Dim item_path As String = local_dataset.Tables(Table_checked_list_table_name).Rows(ix).Item(2).ToString
                    Shortcut_Recreator(item_path)
                End If
            Catch ex As Exception

            End Try
        Next

        ' Folders are removed after the file pass, so listed files inside them have already been
        ' handled and recorded one by one.
        For ix = 0 To local_dataset.Tables(Table_checked_list_table_name).Rows.Count - 1 Step 1
            Try
                P_Progressbar_Value = 30
                If local_dataset.Tables(Table_checked_list_table_name).Rows(ix).Item(1).ToString.ToLower = "Folder".ToLower Then
                    Dim item_path As String = local_dataset.Tables(Table_checked_list_table_name).Rows(ix).Item(2).ToString
                    Folder_Removal(item_path)
                End If
            Catch ex As Exception

            End Try
        Next

        ' Value data is blanked before value names are deleted, and both passes run before the key
        ' pass. Each registry entry is therefore handled while its key still exists.
        For ix = 0 To local_dataset.Tables(Table_checked_list_table_name).Rows.Count - 1 Step 1
            Try
                P_Progressbar_Value = 50
                If local_dataset.Tables(Table_checked_list_table_name).Rows(ix).Item(1).ToString.ToLower = "Registry Data".ToLower Then
                    Dim item_path As String = local_dataset.Tables(Table_checked_list_table_name).Rows(ix).Item(2).ToString
                    Registry_Value_data_Removal(item_path)
                End If
            Catch ex As Exception

            End Try
        Next
        For ix = 0 To local_dataset.Tables(Table_checked_list_table_name).Rows.Count - 1 Step 1
            Try
                P_Progressbar_Value = 70
                If local_dataset.Tables(Table_checked_list_table_name).Rows(ix).Item(1).ToString.ToLower = "Registry Value".ToLower Then
                    Dim item_path As String = local_dataset.Tables(Table_checked_list_table_name).Rows(ix).Item(2).ToString
                    Registry_Value_Name_Removal(item_path)
                End If
            Catch ex As Exception

            End Try
        Next

        ' Unlike the other passes this uses Contains, so any type text that includes "browser" in
        ' any case is sent to Brow_File_Removal.
        For ix = 0 To local_dataset.Tables(Table_checked_list_table_name).Rows.Count - 1 Step 1
            Try
                P_Progressbar_Value = 70
                If local_dataset.Tables(Table_checked_list_table_name).Rows(ix).Item(1).ToString.ToLower.Contains("Browser".ToLower) Then
                    Dim item_path As String = local_dataset.Tables(Table_checked_list_table_name).Rows(ix).Item(2).ToString
                    Brow_File_Removal(item_path)
                End If
            Catch ex As Exception

            End Try
        Next
        ' Registry keys go last, because deleting a key tree removes any values the earlier passes
        ' were meant to report on.
        For ix = 0 To local_dataset.Tables(Table_checked_list_table_name).Rows.Count - 1 Step 1
            Try
                P_Progressbar_Value = 90
                If local_dataset.Tables(Table_checked_list_table_name).Rows(ix).Item(1).ToString.ToLower = "Registry Key".ToLower Then
                    Dim item_path As String = local_dataset.Tables(Table_checked_list_table_name).Rows(ix).Item(2).ToString
                    Registry_Key_Removal(item_path)
                End If
            Catch ex As Exception

            End Try
        Next

        ' The same restore steps as the empty-list path run after the removals, so defaults are
        ' written whether or not anything was checked.
        Action_default_registry()
        IE_defult_valueset()
        P_Progressbar_Value = 100
    End Sub


    ''' <summary>
    ''' Escalates in four steps, checking existence before each one: a plain delete, then killing
    ''' the process if the file is an executable, then taking permission, then a short wait and one
    ''' more delete. The final existence check alone decides the result row and whether the path is
    ''' scheduled.
    ''' </summary>
    Sub File_Removal(ByRef FullPath As String)

        ' A Nothing path exits before any result row is written, so such a row leaves no trace in
        ' the result table.
        If FullPath Is Nothing Then Exit Sub
        p_CurrentLocation = FullPath
        p_Current_Status = "Removing Files"

        Try
            If IO.File.Exists(FullPath) = True Then
                DeleteFile_try(FullPath)
            End If
        Catch ex As Exception
        End Try

        Try
            If IO.File.Exists(FullPath) = True Then
                ' The test is for the letters "exe" with no dot. A path such as C:\a\tool.exe
                ' qualifies, and so would any name that merely ends in those three letters.
                If FullPath.ToLower.EndsWith("exe") Then
                    Dim file_name_without_ext As String = IO.Path.GetFileNameWithoutExtension(FullPath)
                    ' For C:\a\tool.exe the name passed on is "tool", the form process names take.
                    Kill_Process_If_Contains(file_name_without_ext)
                    ' Gives the killed processes a second to exit before the delete is tried
                    ' again.
                    Delay(1)
                End If
                DeleteFile_try(FullPath)
            End If
        Catch ex As Exception
        End Try

        Try
            If IO.File.Exists(FullPath) = True Then
                Get_file_Permission(FullPath)
            End If
        Catch ex As Exception
        End Try


        ' This retry runs after Get_file_Permission, so it is the first delete attempted with any
        ' changed permissions in place.
        If IO.File.Exists(FullPath) = True Then
            Try
                Delay(0.5)
                DeleteFile_try(FullPath)
            Catch ex As Exception
            End Try
        End If

        ' A file that still exists is reported as failed and appended to the schedule file with
        ' type "file". One that is gone is reported as deleted, even if it never existed.
        If IO.File.Exists(FullPath) = True Then
            Dim r1 As String() = New String() {"[x] Removal Failed - Scheduled for further removal", "File", FullPath}
            local_dataset.Tables(Table_Repair_Result_table_name).Rows.Add(r1)
            Write_in_schedule_File("file", FullPath)
        Else
            Dim r1 As String() = New String() {"[-] Deleted", "File", FullPath}
            local_dataset.Tables(Table_Repair_Result_table_name).Rows.Add(r1)
        End If


    End Sub

    ''' <summary>
    ''' Follows the same ladder as File_Removal, with two differences: there is no delay after
    ''' killing the process, and permission and delete share one step. Results are worded as
    ''' repairs.
    ''' </summary>
    Sub Brow_File_Removal(ByRef FullPath As String)

        If FullPath Is Nothing Then Exit Sub
        p_CurrentLocation = FullPath
        p_Current_Status = "Repairing Browsers"

        Try
            If IO.File.Exists(FullPath) = True Then
                DeleteFile_try(FullPath)
            End If
        Catch ex As Exception
        End Try

        Try
            If IO.File.Exists(FullPath) = True Then
                If FullPath.ToLower.EndsWith("exe") Then
                    Dim file_name_without_ext As String = IO.Path.GetFileNameWithoutExtension(FullPath)
                    Kill_Process_If_Contains(file_name_without_ext)
                End If
                DeleteFile_try(FullPath)
            End If
        Catch ex As Exception
        End Try

        Try
            If IO.File.Exists(FullPath) = True Then
                Get_file_Permission(FullPath)
                DeleteFile_try(FullPath)
            End If
        Catch ex As Exception
        End Try


        ' The last attempt waits half a unit first, giving time to anything released by the
        ' earlier steps.
        If IO.File.Exists(FullPath) = True Then
            Try
                Delay(0.5)
                DeleteFile_try(FullPath)
            Catch ex As Exception

            End Try
        End If

        If IO.File.Exists(FullPath) = True Then
            Dim r1 As String() = New String() {"[x] Repair Failed - Scheduled for further removal", "File", FullPath}
            local_dataset.Tables(Table_Repair_Result_table_name).Rows.Add(r1)
            Write_in_schedule_File("file", FullPath)
        Else
            Dim r1 As String() = New String() {"[-] Repaired", "File", FullPath}
            local_dataset.Tables(Table_Repair_Result_table_name).Rows.Add(r1)
        End If


    End Sub
    ''' <summary>
    ''' Tries up to nine times, checking existence before each step. The order is: delete, kill
    ''' executables found inside, delete, empty the files, delete, empty the subfolders, delete,
    ''' take permission, set attributes, and a delayed delete. Each emptying step is followed by a
    ''' whole-folder delete, so the ladder stops making changes once the folder is gone.
    ''' </summary>
    Sub Folder_Removal(ByRef FullPath As String)

        If FullPath Is Nothing Then Exit Sub
        p_CurrentLocation = FullPath
        p_Current_Status = "Removing Folders"

        Try
            If IO.Directory.Exists(FullPath) = True Then
                DeleteDirectory_try(FullPath)
            End If
        Catch ex As Exception
        End Try

        ' Processes are only killed if the first whole-folder delete left the folder in place.
        Try
            If IO.Directory.Exists(FullPath) = True Then
                Kill_exe_Process_If_Found_in_Folder(FullPath)
            End If
        Catch ex As Exception
        End Try

        Try
            If IO.Directory.Exists(FullPath) = True Then
                DeleteDirectory_try(FullPath)
            End If
        Catch ex As Exception
        End Try

        ' Files are removed one by one, each with its own retries, so one locked file does not
        ' block the rest.
        Try
            If IO.Directory.Exists(FullPath) = True Then
                Delete_all_the_files_from_a_directory(FullPath)
            End If
        Catch ex As Exception
        End Try
        Try
            If IO.Directory.Exists(FullPath) = True Then
                DeleteDirectory_try(FullPath)
            End If
        Catch ex As Exception
        End Try
        Try
            If IO.Directory.Exists(FullPath) = True Then
                Delete_all_the_subfolders_from_a_directory(FullPath)
            End If
        Catch ex As Exception
        End Try
        Try
            If IO.Directory.Exists(FullPath) = True Then
                DeleteDirectory_try(FullPath)
            End If
        Catch ex As Exception
        End Try
        ' Permission and attributes are changed only on the folder itself here. Per-item changes
        ' happen inside the two emptying helpers.
        Try
            If IO.Directory.Exists(FullPath) = True Then
                Get_Folder_Permission(FullPath)
            End If
        Catch ex As Exception
        End Try
        Try
            If IO.Directory.Exists(FullPath) = True Then
                set_folder_attrib(FullPath)
            End If
        Catch ex As Exception
        End Try
        Try
            If IO.Directory.Exists(FullPath) = True Then
                Delay(0.5)
                DeleteDirectory_try(FullPath)
            End If
        Catch ex As Exception
        End Try


        ' The result is decided by whether the folder still exists. Survivors are scheduled with
        ' type "folder".
        Try
            If IO.Directory.Exists(FullPath) = True Then
                Dim r1 As String() = New String() {"[x] Removal Failed - Scheduled for further removal", "Folder", FullPath}
                local_dataset.Tables(Table_Repair_Result_table_name).Rows.Add(r1)
                Write_in_schedule_File("folder", FullPath)
            Else
                Dim r1 As String() = New String() {"[-] Deleted", "Folder", FullPath}
                local_dataset.Tables(Table_Repair_Result_table_name).Rows.Add(r1)
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Tries five delete methods in turn, each guarded by a fresh existence check, so at most one
    ''' of them actually removes the file. The last method runs cmd in the background.
    ''' </summary>
    Sub DeleteFile_try(ByVal fullfilename As String)

        If fullfilename Is Nothing Then Exit Sub

        If My.Computer.FileSystem.FileExists(fullfilename) = True Then
            Try
                If My.Computer.FileSystem.FileExists(fullfilename) = True Then
                    My.Computer.FileSystem.DeleteFile(fullfilename)
                End If
            Catch ex As Exception
            End Try
            Try
                If My.Computer.FileSystem.FileExists(fullfilename) = True Then
                    Dim file_info As New IO.FileInfo(fullfilename)
                    file_info.Delete()
                End If
            Catch ex As Exception
            End Try
            Try
                If My.Computer.FileSystem.FileExists(fullfilename) = True Then
                    IO.File.Delete(fullfilename)
                End If
            Catch ex As Exception
            End Try

            Try
                If My.Computer.FileSystem.FileExists(fullfilename) = True Then
                    Try
                        ' VB's Kill statement deletes files. Its exception is caught on its own,
                        ' so IO.File.Delete below still runs when Kill throws.
                        Kill(fullfilename)
                    Catch ex As Exception

                    End Try
                    IO.File.Delete(fullfilename)
                End If
            Catch ex As Exception
            End Try
            Try
                If My.Computer.FileSystem.FileExists(fullfilename) = True Then
                    ' Only reached when all four in-process methods have left the file behind.
                    Delete_file_by_DOS(fullfilename)
                End If
            Catch ex As Exception
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Tries a long list of directory delete calls. Each one is guarded by a fresh existence check
    ''' and has its own Catch, so an exception from one overload simply moves on to the next.
    ''' </summary>
    Sub DeleteDirectory_try(ByVal dirpath As String)
        If dirpath Is Nothing Then Exit Sub
        If IO.Directory.Exists(dirpath) = True Then
            Try
                If IO.Directory.Exists(dirpath) = True Then
                    My.Computer.FileSystem.DeleteDirectory(dirpath, FileIO.DeleteDirectoryOption.DeleteAllContents)
                End If
            Catch ex As Exception
            End Try
            Try
                If IO.Directory.Exists(dirpath) = True Then
                    My.Computer.FileSystem.DeleteDirectory(dirpath, FileIO.DeleteDirectoryOption.DeleteAllContents, True)
                End If
            Catch ex As Exception
            End Try
            Try
                If IO.Directory.Exists(dirpath) = True Then
                    My.Computer.FileSystem.DeleteDirectory(dirpath, FileIO.DeleteDirectoryOption.DeleteAllContents, FileIO.RecycleOption.SendToRecycleBin)
                End If
            Catch ex As Exception
            End Try
            Try
                If IO.Directory.Exists(dirpath) = True Then
                    My.Computer.FileSystem.DeleteDirectory(dirpath, FileIO.DeleteDirectoryOption.DeleteAllContents, FileIO.RecycleOption.SendToRecycleBin, True)
                End If
            Catch ex As Exception
            End Try

            Try
                If IO.Directory.Exists(dirpath) = True Then
                    Kill(dirpath)
                End If
            Catch ex As Exception
            End Try


            Try
                If IO.Directory.Exists(dirpath) = True Then
                    Dim folder_info As New IO.DirectoryInfo(dirpath)
                    ' DirectoryInfo.Delete without an argument only removes an empty directory.
                    ' The next step passes True to remove the contents as well.
                    folder_info.Delete()
                End If
            Catch ex As Exception
            End Try
            Try
                If IO.Directory.Exists(dirpath) = True Then
                    Dim folder_info As New IO.DirectoryInfo(dirpath)
                    folder_info.Delete(True)
                End If
            Catch ex As Exception
            End Try
            Try
                If IO.Directory.Exists(dirpath) = True Then
                    ' Like the parameterless DirectoryInfo.Delete, this form throws when the
                    ' directory is not empty. The next call adds recursion.
                    IO.Directory.Delete(dirpath)
                End If
            Catch ex As Exception
            End Try
            Try
                If IO.Directory.Exists(dirpath) = True Then
                    IO.Directory.Delete(dirpath, True)
                End If
            Catch ex As Exception
            End Try
            Try
                If IO.Directory.Exists(dirpath) = True Then
                    Dim folder_info As New IO.DirectoryInfo(dirpath)
                    folder_info.Delete()
                End If
            Catch ex As Exception
            End Try
            Try
                If IO.Directory.Exists(dirpath) = True Then
                    ' The last resort shells out to RMDIR with /S (whole tree) and /Q (no prompt).
                    Delete_directory_by_DOS(dirpath)
                End If
            Catch ex As Exception
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Expects FullPath in the form "parent key &lt;RegKey:&gt; subkey name". Because the parameter
    ''' is ByRef, the caller's variable is overwritten with the parent part. main passes a local
    ''' copy, so the table row keeps its original text.
    ''' </summary>
    Sub Registry_Key_Removal(ByRef FullPath As String)

        If FullPath Is Nothing Then Exit Sub
        Dim parent_key_path As String = LeftOf(FullPath, " <RegKey:> ")
        Dim subkey_name As String = RightOf(FullPath, " <RegKey:> ")

        FullPath = parent_key_path

        ' This combined text is shown as progress and also written into the result row below.
        p_CurrentLocation = FullPath + subkey_name
        p_Current_Status = "Removing Registry Keys"

        Dim rootkey As Microsoft.Win32.RegistryKey = Nothing
        Dim subKeyString As String = String.Empty
        Dim key As Microsoft.Win32.RegistryKey = Nothing

        Try


            ' The part before the separator selects the hive. Any hive name outside these five
            ' cases leaves rootkey Nothing, so key stays Nothing too.
            Dim rootKeyString As String = LeftOf(FullPath, "\")
            subKeyString = RightOf(FullPath, "\")
            Select Case rootKeyString
                Case "HKEY_CLASSES_ROOT"
                    rootkey = Microsoft.Win32.Registry.ClassesRoot
                Case "HKEY_CURRENT_USER"
                    rootkey = Microsoft.Win32.Registry.CurrentUser
                Case "HKEY_LOCAL_MACHINE"
                    rootkey = Microsoft.Win32.Registry.LocalMachine
                Case "HKEY_CURRENT_CONFIG"
                    rootkey = Microsoft.Win32.Registry.CurrentConfig
                Case "HKEY_USERS"
                    rootkey = Microsoft.Win32.Registry.Users
                Case Else
            End Select
            If rootkey IsNot Nothing Then
                ' The parent is opened writable because DeleteSubKeyTree needs write access on the
                ' parent key.
                key = rootkey.OpenSubKey(subKeyString, True)
            Else

            End If
        Catch ex As Exception
        End Try

        ' If key is Nothing, every step from here throws and is swallowed. removal_status then stays
        ' False and the key is reported as failed.
        Try
            ' The subkey is deleted only if it can be opened. A subkey that is already missing is
            ' left alone and is reported as deleted further down.
            If key.OpenSubKey(subkey_name) IsNot Nothing Then
                key.DeleteSubKeyTree(subkey_name)
            End If
        Catch ex As Exception
        End Try

        Try
            If key.OpenSubKey(subkey_name) IsNot Nothing Then
                ' RegistryKey.ToString gives the key's full name, hive included, so permission is
                ' requested on the full path of the subkey.
                Get_Registry_Permission(key.ToString + "\" + subkey_name)
            End If
        Catch ex As Exception
        End Try
        Try
            If key.OpenSubKey(subkey_name) IsNot Nothing Then
                key.DeleteSubKeyTree(subkey_name)
            End If
        Catch ex As Exception
        End Try

        Dim removal_status As Boolean = False
        Try
            ' Success is judged afterwards: the subkey no longer opening counts as deleted,
            ' whichever step removed it.
            If key.OpenSubKey(subkey_name) Is Nothing Then
                removal_status = True
            Else

            End If
        Catch ex As Exception
        End Try
        Try

            If removal_status Then
                Dim r1 As String() = New String() {"[-] Deleted", "Registry Key", p_CurrentLocation}
                local_dataset.Tables(Table_Repair_Result_table_name).Rows.Add(r1)
            Else
                Dim r1 As String() = New String() {"[x] Removal Failed", "Registry Key", p_CurrentLocation}
                local_dataset.Tables(Table_Repair_Result_table_name).Rows.Add(r1)
            End If
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Expects FullPath in the form "key path &lt;RegValue:&gt; value name". The ByRef parameter is
    ''' overwritten with the key path. Unlike the key and file routines, there is no early exit for
    ''' Nothing.
    ''' </summary>
    Sub Registry_Value_Name_Removal(ByRef FullPath As String)

        Dim key_path As String = LeftOf(FullPath, " <RegValue:> ")
        Dim value_name As String = RightOf(FullPath, " <RegValue:> ")

        FullPath = key_path

        p_CurrentLocation = FullPath + " <RegValue:> " + value_name
        p_Current_Status = "Removing Registry Values"

        Dim rootkey As Microsoft.Win32.RegistryKey = Nothing
        Dim subKeyString As String = String.Empty
        Dim key As Microsoft.Win32.RegistryKey = Nothing

        Try

            Dim rootKeyString As String = LeftOf(FullPath, "\")
            subKeyString = RightOf(FullPath, "\")
            Select Case rootKeyString
                Case "HKEY_CLASSES_ROOT"
                    rootkey = Microsoft.Win32.Registry.ClassesRoot
                Case "HKEY_CURRENT_USER"
                    rootkey = Microsoft.Win32.Registry.CurrentUser
                Case "HKEY_LOCAL_MACHINE"
                    rootkey = Microsoft.Win32.Registry.LocalMachine
                Case "HKEY_CURRENT_CONFIG"
                    rootkey = Microsoft.Win32.Registry.CurrentConfig
                Case "HKEY_USERS"
                    rootkey = Microsoft.Win32.Registry.Users
                Case Else
            End Select
            If rootkey IsNot Nothing Then
                key = rootkey.OpenSubKey(subKeyString, True)
            Else

            End If
        Catch ex As Exception

        End Try

        Dim removal_status As Boolean = False

        If key IsNot Nothing Then

            Try
                ' GetValue with a Nothing default tells a missing value apart from one that holds
                ' data. If the value is already absent, removal_status stays False and the later
                ' steps still run.
                Dim v As Object = key.GetValue(value_name, Nothing)
                If v IsNot Nothing Then
                    key.DeleteValue(value_name)
                    removal_status = True
                End If
            Catch ex As Exception
            End Try

            ' Permission is requested on the whole key only when the first delete did not succeed.
            If removal_status = False Then
                Try
                    Get_Registry_Permission(key.ToString)
                Catch ex As Exception
                End Try
            End If

            Try
                If removal_status = False Then
                    ' With True this overload throws when the value is absent, so removal_status
                    ' stays False here. The final check below still reports Deleted in that case,
                    ' because the value is gone.
                    key.DeleteValue(value_name, True)
                    removal_status = True
                End If
            Catch ex As Exception
            End Try

        End If

        Dim v2 As Object = Nothing

        Dim removal_status_2 As Boolean = False
        Try

            ' If key is Nothing this throws, removal_status_2 stays False, and the row is reported
            ' as failed.
            v2 = key.GetValue(value_name, Nothing)
            If v2 Is Nothing Then
                removal_status_2 = True
            End If

        Catch ex As Exception
        End Try
        ' The result depends only on that last read. The flag set during deletion does not decide
        ' it.
        If removal_status_2 Then
            Dim r1 As String() = New String() {"[-] Deleted", "Registry Value Name", p_CurrentLocation}
            local_dataset.Tables(Table_Repair_Result_table_name).Rows.Add(r1)
        Else
            Dim r1 As String() = New String() {"[x] Removal Failed", "Registry Value Name", p_CurrentLocation}
            local_dataset.Tables(Table_Repair_Result_table_name).Rows.Add(r1)
        End If

    End Sub
    ''' <summary>
    ''' Expects FullPath in the form "key path &lt;RegValue:&gt; value name &lt;RegData:&gt; data".
    ''' For example, "HKEY_CURRENT_USER\Software\X &lt;RegValue:&gt; Run &lt;RegData:&gt; abc" is
    ''' split into key_path "HKEY_CURRENT_USER\Software\X", Value_Name_For_Data "Run" and Data_Value
    ''' "abc". The value is blanked only when its current data equals Data_Value.
    ''' </summary>
    Sub Registry_Value_data_Removal(ByRef FullPath As String)
        Dim key_path As String = String.Empty
        Dim key_and_value_name As String = Nothing
        Dim Value_Name_For_Data As String = Nothing
        Dim Data_Value As String = Nothing
        Dim valtype As Microsoft.Win32.RegistryValueKind


        key_path = LeftOf(FullPath, " <RegValue:> ")
        key_and_value_name = LeftOf(FullPath, " <RegData:> ")

        Value_Name_For_Data = RightOf(key_and_value_name, " <RegValue:> ")

        Data_Value = RightOf(FullPath, " <RegData:> ")

        ' The progress text is the whole entry followed by the data again, and it is also what the
        ' result row records.
        p_CurrentLocation = FullPath + " : " + Data_Value
        p_Current_Status = "Removing Registry Value Data"

        Dim rootkey As Microsoft.Win32.RegistryKey = Nothing
        Dim subKeyString As String = String.Empty
        Dim key As Microsoft.Win32.RegistryKey = Nothing

        Try
            Dim rootKeyString As String = LeftOf(key_path, "\")
            subKeyString = RightOf(key_path, "\")
            Select Case rootKeyString
                Case "HKEY_CLASSES_ROOT"
                    rootkey = Microsoft.Win32.Registry.ClassesRoot
                Case "HKEY_CURRENT_USER"
                    rootkey = Microsoft.Win32.Registry.CurrentUser
                Case "HKEY_LOCAL_MACHINE"
                    rootkey = Microsoft.Win32.Registry.LocalMachine
                Case "HKEY_CURRENT_CONFIG"
                    rootkey = Microsoft.Win32.Registry.CurrentConfig
                Case "HKEY_USERS"
                    rootkey = Microsoft.Win32.Registry.Users
                Case Else
            End Select

            If rootkey IsNot Nothing Then
                key = rootkey.OpenSubKey(subKeyString, True)
            Else
            End If
        Catch ex As Exception

        End Try

        Try
            ' The kind is read first so the blanked value keeps its original type. If the read
            ' throws, valtype keeps its default and SetValue below uses that.
            valtype = key.GetValueKind(Value_Name_For_Data)
        Catch ex As Exception

        End Try

        Try
            ' The value is not deleted. It is rewritten as an empty string of the same kind, so
            ' the name stays in the key. A value holding any other data is left as it is.
            If key.GetValue(Value_Name_For_Data) = Data_Value Then
                key.SetValue(Value_Name_For_Data, "", valtype)
            End If
        Catch ex As Exception

        End Try
        Try
            If key.GetValue(Value_Name_For_Data) = Data_Value Then
                Get_Registry_Permission(key.ToString)
            End If
        Catch ex As Exception

        End Try
        Try
            ' A second blanking attempt, made after permission was requested on the key.
            If key.GetValue(Value_Name_For_Data) = Data_Value Then
                key.SetValue(Value_Name_For_Data, "", valtype)
            End If
        Catch ex As Exception

        End Try

        Dim removal_status As Boolean = False

        Try
            ' Success means the data no longer equals Data_Value, whether it was blanked, changed
            ' elsewhere, or the value is missing. If key is Nothing the read throws and the row is
            ' reported as failed.
            If Not (key.GetValue(Value_Name_For_Data) = Data_Value) Then
                removal_status = True
            End If
        Catch ex As Exception

        End Try

        If removal_status Then
            Dim r1 As String() = New String() {"[-] Deleted", "Registry Value Data", p_CurrentLocation}
            local_dataset.Tables(Table_Repair_Result_table_name).Rows.Add(r1)
        Else
            Dim r1 As String() = New String() {"[x] Removal Failed", "Registry Value Data", p_CurrentLocation}
            local_dataset.Tables(Table_Repair_Result_table_name).Rows.Add(r1)
        End If


    End Sub
    ''' <summary>
    ''' Expects FullPath in the form "shortcut file path &lt;Target&gt; target path". The shortcut
    ''' is rewritten in place rather than deleted, and it is reported as repaired once Save returns.
    ''' </summary>
    Sub Shortcut_Recreator(ByRef FullPath As String)

        Dim Shortcut_path As String = String.Empty
        Dim Target_Path As String = String.Empty
        Shortcut_path = LeftOf(FullPath, " <Target> ")
        Target_Path = RightOf(FullPath, " <Target> ")

        p_CurrentLocation = Shortcut_path
        p_Current_Status = "Shortcut Cleaning"

        Dim repair_status As Boolean = False
        Dim shortcut_file As Object
        Dim wscript_shell As Object
        Try
            ' WScript.Shell is created late-bound through COM. CreateShortcut opens the existing
            ' shortcut at that path, or a new one if none exists, and nothing is written until
            ' Save.
            wscript_shell = CreateObject("WScript.Shell")
            shortcut_file = wscript_shell.CreateShortcut(Shortcut_path)
            shortcut_file.TargetPath = Target_Path
            ' Clearing the arguments means the shortcut starts the target with nothing added after
            ' it.
            shortcut_file.arguments = Nothing
            shortcut_file.Save()
            repair_status = True
        Catch ex As Exception

        End Try

        If repair_status Then
            Dim r1 As String() = New String() {"[-] Repaired", "Shortcut", p_CurrentLocation}
            local_dataset.Tables(Table_Repair_Result_table_name).Rows.Add(r1)
        Else
            Dim r1 As String() = New String() {"[x] Repair Failed", "Shortcut", p_CurrentLocation}
            local_dataset.Tables(Table_Repair_Result_table_name).Rows.Add(r1)
        End If

    End Sub
    ''' <summary>
    ''' Does nothing when the folder does not exist. Otherwise it asks Find_Files to search for
    ''' *.exe, skipping the names in List_Name_exception_for_system, and reads back the names it
    ''' collected in file_found_file_name. Each name, without its extension, goes to
    ''' Kill_Process_If_Contains, one Try per name.
    ''' </summary>
    Private Sub Kill_exe_Process_If_Found_in_Folder(ByVal FolderPath As String)

        If My.Computer.FileSystem.DirectoryExists(FolderPath) = False Then Exit Sub
        Find_Files.main(FolderPath, "*.exe", List_Name_exception_for_system, True)
        For Each exe_name As String In Find_Files.file_found_file_name
            Try
                Kill_Process_If_Contains(IO.Path.GetFileNameWithoutExtension(exe_name))
            Catch ex As Exception

            End Try
        Next
    End Sub

    Sub Set_File_Security(ByVal fileName As String, ByVal domainName As String, ByVal userName As String)
        Try
            Dim file_info As New IO.FileInfo(fileName)
            Dim FlSecurity As System.Security.AccessControl.FileSecurity = file_info.GetAccessControl
            FlSecurity.SetAccessRuleProtection(True, False)
            Dim Acl As System.Security.AccessControl.AuthorizationRuleCollection = FlSecurity.GetAccessRules(True, True, GetType(System.Security.Principal.NTAccount))

            For Each ace As Security.AccessControl.FileSystemAccessRule In Acl
                FlSecurity.RemoveAccessRule(ace)
            Next

            FlSecurity.AddAccessRule(New Security.AccessControl.FileSystemAccessRule(domainName & "\" & userName, _
                                                                                     Security.AccessControl.FileSystemRights.FullControl, Security.AccessControl.AccessControlType.Allow))
            FlSecurity.AddAccessRule(New Security.AccessControl.FileSystemAccessRule("Authenticated Users", _
                                                                                     Security.AccessControl.FileSystemRights.Delete, Security.AccessControl.AccessControlType.Allow))
            FlSecurity.SetOwner(New Security.Principal.NTAccount(domainName, userName))
            IO.File.SetAccessControl(fileName, FlSecurity)
        Catch ex As Exception

        End Try
    End Sub
    Sub Set_Folder_Security(ByVal path As String, ByVal domainName As String, ByVal userName As String)
        Try
            Dim dirInfo As New IO.DirectoryInfo(path)
            Dim dirSecurity As System.Security.AccessControl.DirectorySecurity = dirInfo.GetAccessControl()
            dirSecurity.SetAccessRuleProtection(True, False)
            Dim acl As System.Security.AccessControl.AuthorizationRuleCollection = dirSecurity.GetAccessRules(True, True, GetType(System.Security.Principal.NTAccount))

            For Each ace As Security.AccessControl.FileSystemAccessRule In acl
                dirSecurity.RemoveAccessRule(ace)
            Next

            dirSecurity.AddAccessRule(New Security.AccessControl.FileSystemAccessRule(domainName & "\" & userName, Security.AccessControl.FileSystemRights.FullControl, Security.AccessControl.AccessControlType.Allow))
            dirSecurity.AddAccessRule(New Security.AccessControl.FileSystemAccessRule("Authenticated Users", Security.AccessControl.FileSystemRights.Delete, Security.AccessControl.AccessControlType.Allow))
            dirSecurity.SetOwner(New Security.Principal.NTAccount(domainName, userName))
            System.IO.Directory.SetAccessControl(path, dirSecurity)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Does the same for an open registry key. The key must have been opened with rights that allow
    ''' changing its security, or GetAccessControl or SetAccessControl throws and the exception is
    ''' swallowed.
    ''' </summary>
    Sub Set_Registry_Security(ByVal key As Microsoft.Win32.RegistryKey, ByVal domainName As String, ByVal userName As String)
        Try
            Dim rSecurity As System.Security.AccessControl.RegistrySecurity = key.GetAccessControl
            rSecurity.SetAccessRuleProtection(True, False)
            Dim acl As System.Security.AccessControl.AuthorizationRuleCollection = rSecurity.GetAccessRules(True, True, GetType(System.Security.Principal.NTAccount))

            For Each ace As Security.AccessControl.RegistryAccessRule In acl
                rSecurity.RemoveAccessRule(ace)
            Next

            rSecurity.AddAccessRule(New Security.AccessControl.RegistryAccessRule(domainName & "\" & userName, Security.AccessControl.FileSystemRights.FullControl, Security.AccessControl.AccessControlType.Allow))
            rSecurity.AddAccessRule(New Security.AccessControl.RegistryAccessRule("Authenticated Users", Security.AccessControl.RegistryRights.Delete, Security.AccessControl.AccessControlType.Allow))
            rSecurity.SetOwner(New Security.Principal.NTAccount(domainName, userName))
            key.SetAccessControl(rSecurity)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Refuses paths shorter than four characters, so a bare root like "C:\" (three characters) is
    ''' skipped, and any path containing "\windows\". Otherwise it works in two passes: it first
    ''' kills every executable's process, then deletes each file with permission and attribute
    ''' retries, so no listed executable is still running when the deletes begin.
    ''' </summary>
    Private Sub Delete_all_the_files_from_a_directory(ByVal fullpath As String)
        If My.Computer.FileSystem.DirectoryExists(fullpath) = False Or fullpath.Length < 4 Or fullpath.ToLower.Contains("\windows\") Then Exit Sub
        Try
            If IO.Directory.Exists(fullpath) Then
                ' The search pattern "*" collects every file name that Find_Files returns, minus
                ' the system exceptions. Both loops below read the same file_found_full_name list.
                Find_Files.main(fullpath, "*", List_Name_exception_for_system, True)
                For Each found_file As String In Find_Files.file_found_full_name
                    Try
                        If My.Computer.FileSystem.FileExists(found_file) Then
                            If found_file.ToLower.EndsWith("exe") Then
                                Dim file_name_without_ext As String = IO.Path.GetFileNameWithoutExtension(found_file)
                                Kill_Process_If_Contains(file_name_without_ext)
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                Next
                ' Each file gets a delete, then permission, then attributes, then a second delete.
                ' Each later step is skipped once the file is gone.
                For Each found_file As String In Find_Files.file_found_full_name
                    Try
                        DeleteFile_try(found_file)
                    Catch ex As Exception

                    End Try
                    Try
                        If My.Computer.FileSystem.FileExists(found_file) Then
                            Get_file_Permission(found_file)
                        End If
                    Catch ex As Exception

                    End Try
                    Try
                        If My.Computer.FileSystem.FileExists(found_file) Then
                            set_file_attrib(found_file)
                        End If
                    Catch ex As Exception

                    End Try
                    Try
                        If My.Computer.FileSystem.FileExists(found_file) Then
                            DeleteFile_try(found_file)
                        End If
                    Catch ex As Exception

                    End Try
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Uses the same guard against short paths and paths under a windows folder. For each folder
    ''' found, it tries delete, permission, attributes and delete again, stopping for that folder
    ''' once it is gone.
    ''' </summary>
    Private Sub Delete_all_the_subfolders_from_a_directory(ByVal fullpath As String)
        If My.Computer.FileSystem.DirectoryExists(fullpath) = False Or fullpath.Length < 4 Or fullpath.ToLower.Contains("\windows\") Then Exit Sub
        Try
            If IO.Directory.Exists(fullpath) Then
                ' Find_Folders collects the subfolders into folderfoundfullpath, skipping the
                ' system exception names.
                Find_Folders.Find_Folder_Now(fullpath, "*", List_Name_exception_for_system, True, False)
                For Each found_folder As String In Find_Folders.folderfoundfullpath
                    Try
                        If IO.Directory.Exists(found_folder) Then
                            DeleteDirectory_try(found_folder)
                        End If
                    Catch ex As Exception

                    End Try
                    Try
                        If IO.Directory.Exists(found_folder) Then
                            Get_Folder_Permission(found_folder)
                        End If
                    Catch ex As Exception

                    End Try
                    Try
                        If IO.Directory.Exists(found_folder) Then
                            set_folder_attrib(found_folder)
                        End If
                    Catch ex As Exception

                    End Try
                    Try
                        If IO.Directory.Exists(found_folder) Then
                            DeleteDirectory_try(found_folder)
                        End If
                    Catch ex As Exception

                    End Try
                Next
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' A path containing a double quote is rejected, because the path is wrapped in quotes for cmd
    ''' and a quote inside it would end that argument early. Like the file variant, the command runs
    ''' hidden and Shell does not wait for it.
    ''' </summary>
    Sub Delete_directory_by_DOS(ByVal dir_path As String)
        If dir_path IsNot Nothing AndAlso dir_path.Contains("""") Then Exit Sub
        Dim quoted_path As String = """" + dir_path + """"
        Try
            Shell("cmd.exe /c RMDIR /S /Q " + quoted_path, AppWinStyle.Hide)
        Catch ex As Exception
        End Try
    End Sub
    Sub Delete_file_by_DOS(ByVal file_path As String)
        If file_path IsNot Nothing AndAlso file_path.Contains("""") Then Exit Sub
        Dim quoted_path As String = """" + file_path + """"
        Try
            ' Shell returns without waiting for cmd to finish, so the file may still exist when
            ' the caller checks right after this call. /F also removes read-only files and /A
            ' matches every attribute.
            Shell("cmd.exe /c Del /F /Q /A " + quoted_path, AppWinStyle.Hide)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Appends one line per surviving item in the form "type -&gt;&gt; path" with CRLF, for example
    ''' "folder -&gt;&gt; C:\a\b". The True argument makes WriteAllText add to the file instead of
    ''' overwriting it.
    ''' </summary>
    Sub Write_in_schedule_File(ByVal Type As String, ByVal Fullpath As String)
        Try
            Dim text_to_write As String = Type + " ->> " + Fullpath + vbCrLf
            My.Computer.FileSystem.WriteAllText(cleansched_file_fullname, text_to_write, True)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Puts back the default registry values of the definitions. Each entry reads "uid &lt;path&gt;
    ''' key &lt;reg_value&gt; value name &lt;reg_data&gt; data &lt;reg_type&gt; kind", the kind named
    ''' as in RegistryValueKind (String, DWord, ...). A missing key is created.
    ''' </summary>
    Sub Action_default_registry()
        ' Entries are applied one at a time, each in its own Try, so a malformed entry only skips
        ' itself.
        p_Current_Status = "Restoring Default Registry"
        For Each entry As String In List_Name_default_registry
            Try
                ' The key path is the text between the <path> and <reg_value> markers, and it must
                ' begin with a full hive name for My.Computer.Registry.SetValue to accept it.
                Dim key_path As String = centerOf(entry, " <path> ", " <reg_value> ")
                ' Enum.Parse is called with ignoreCase True, so "dword" and "DWord" both work. A
                ' kind name that does not exist throws, and that entry is skipped.
                Dim value_kind As Microsoft.Win32.RegistryValueKind = [Enum].Parse(GetType(Microsoft.Win32.RegistryValueKind), RightOf(entry, " <reg_type> "), True)
                p_CurrentLocation = key_path
                ' The data is always passed as the text between the markers, and SetValue stores
                ' it under the given kind.
                My.Computer.Registry.SetValue(key_path, centerOf(entry, " <reg_value> ", " <reg_data> "), centerOf(entry, " <reg_data> ", " <reg_type> "), value_kind)
            Catch ex As Exception
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Called from main with the exact name of a running process that matched a browser entry.
    ''' </summary>
    Private Sub killtask(ByVal processname As String)
        Dim instances() As Process
        Dim instance As Process
        Try
            ' GetProcessesByName needs the exact name without ".exe" and returns every instance.
            ' A failed Kill does not stop the remaining instances from being tried.
            instances = Process.GetProcessesByName(processname)
            For Each instance In instances
                Try
                    instance.Kill()
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
    End Sub



End Module
